' Loads a savings account into the receipt form when Enter is pressed in the savings-number box.
' It checks that the account is open, not matured and unique, then fills scheme details, the
' customer panel, balances, rates and the instalment grid. A per-node work table named SKSavTran
' plus Node_ID is rebuilt first, and the later count, grid, totals and due-month queries all read
' from it, so it must be created before they run. The same handler also handles three other keys:
' Escape saves the pending list, F8 sets the reminder flag, and F1 reloads the list of open
' savings numbers.
Imports System.Data.SqlClient
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter runs the full account load, Escape saves the queued receipts, F8 sets the reminder
    ''' flag, F1 refills the combo, and other keys do nothing. The shared customer name and
    ''' salutation are cleared on every key press.
    ''' </summary>
    Sub CboSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSavNo.KeyDown
        Dim ddSav As SqlClient.SqlDataReader = Nothing
        Dim Savremarks As String = ""
        Dim STRSaving As String = ""
        CustomerName = ""
        Salutation = ""
        Dim ImageName As String = ""
        If e.KeyCode = Keys.Enter Then
            ' Resets the form before a new account is loaded. Gift state and the house-collection
            ' flag are cleared here so a failed lookup does not carry over the previous account's
            ' values.
            emp1()
            ChkGift.Checked = False
            HomePassBook = False
            If Trim(CboSavNo.Text) <> "" Then
                STRSaving = ""
                ' The SAVINGSCODE parameter becomes savCode. Later SKSavTran queries match their
                ' Cuscode column against this value, not against the customer's own code.
                STRSaving = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(STRSaving) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                savCode = Val(STRSaving)
                If Val(savCode) <= 0 Then MsgBox("Invalid Savings Account Code") : Exit Sub
                lblMaturityDates.Text = ""
                PrnMaturityDates = ""
                lblgiftIssueDates.Text = ""
                RestrictAmountTF = True
                Dim SavCnt As Integer = 0
                tcuscode = 0
                ' When scheme selection is off, the scheme combo is refilled with only the scheme
                ' recorded on this savings number's non-deleted master row. Its first entry is
                ' then selected, so the scheme-code parsing below has text to read.
                If conset.SchemeSelect = False Then
                    CboScheme = conset.FillComboBox(CboScheme, "SELECT SCHEMENAME NAME,SCHEMECODE CODE FROM " & conset.MAINDB & ".DBO.SCHEME WHERE SCHEMECODE=(select SCHEMECODE from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y') ", conset.TranCon, "")
                    If CboScheme.Items.Count > 0 Then CboScheme.Text = CboScheme.Items(0)
                End If
                ' The scheme code is read from the text after the first backtick in the scheme
                ' combo. For "GOLD`5", InStr gives 5, so Mid starts at 6 and Val returns 5.
                ' Without a backtick, InStr gives 0 and Val reads the whole text. A closed account
                ' shows its closing date, is removed from the combo if it was picked from the
                ' list, and stops the load.
                ddSav = conset.SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')='Y' ", conset.TranCon)
                If ddSav.Read = True Then
                    MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Closed On " & Format(ddSav.Item("ClosedDate"), "dd/MMM/yyyy"))
                    If CboSavNo.SelectedIndex >= 0 Then CboSavNo.Items.RemoveAt(CboSavNo.SelectedIndex)
                    CboSavNo.Focus()
                    Exit Sub
                End If
                ' Reads the scheme's instalment count, year control, weight/cash flag and metal.
                ' These fields stay blank when the scheme row or a column is null. Txtmonths feeds
                ' the maturity calculation further down.
                ddSav = conset.SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), conset.MainCon)
                Txtmonths.Text = ""
                TxtAmount.Text = ""
                SchemeYear = ""
                SchemeWC = ""
                SchemeMetal = ""
                FixedAmount = "N"
                If ddSav.Read = True Then
                    If ddSav.Item("No_Ins") Is System.DBNull.Value = False Then Txtmonths.Text = ddSav.Item("No_Ins")
                    If ddSav.Item("YearControl") Is System.DBNull.Value = False Then SchemeYear = ddSav.Item("YearControl")
                    If ddSav.Item("WeightCash") Is System.DBNull.Value = False Then SchemeWC = ddSav.Item("WeightCash")
                    If ddSav.Item("Metal") Is System.DBNull.Value = False Then SchemeMetal = ddSav.Item("Metal")
                End If
                ' For this set of company codes, an account whose maturity date is on or before
                ' the receipt date is refused, except when the scheme code is 5.
                If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "HOANN" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "CPRPP" Or UCase(Trim(conset.compcode)) = "CPRVK" Or UCase(Trim(conset.compcode)) = "CPRPK" Or UCase(Trim(conset.compcode)) = "CPRRP" Or UCase(Trim(conset.compcode)) = "CPRSK" Or UCase(Trim(conset.compcode)) = "CPRSY" Or UCase(Trim(conset.compcode)) = "CPRER" Or UCase(Trim(conset.compcode)) = "CPRSV" Or UCase(Trim(conset.compcode)) = "CPRTC" Or UCase(Trim(conset.compcode)) = "CPRSG" Or UCase(Trim(conset.compcode)) = "CPRCO" Then
                    If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 5 Then
                    Else
                        ddSav = conset.SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and maturitydate<='" & Format(Me.DtpRecDate.Value, "dd/MMM/yyyy") & "' ", conset.TranCon)
                        If ddSav.Read = True Then
                            MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Maturity On " & Format(ddSav.Item("MaturityDate"), "dd/MMM/yyyy"))
                            CboSavNo.Focus()
                            Exit Sub
                        End If
                    End If
                Else
                    ' For all other companies the same maturity check runs. A second listed set of
                    ' codes lets a matured account through without any message.
                    ddSav = conset.SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and maturitydate<='" & Format(Me.DtpRecDate.Value, "dd/MMM/yyyy") & "' ", conset.TranCon)
                    If ddSav.Read = True Then
                        If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Then
                        Else
                            MsgBox("This Savings No " & Trim(CboSavNo.Text) & " Maturity On " & Format(ddSav.Item("MaturityDate"), "dd/MMM/yyyy"))
                            CboSavNo.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                ' Takes remarks, receipt type, maturity date and gift issue date from the master
                ' row. A gift issue date ticks the gift box. The maturity label set here may be
                ' replaced later by the due-bonus calculation.
                ddSav = conset.SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " ", conset.TranCon)
                If ddSav.Read = True Then
                    Savremarks = Trim(ddSav.Item("Remarks") & "")
                    CboRecdType.Text = UCase(Trim(ddSav.Item("RecdTypes") & ""))
                    If Trim(ddSav.Item("MaturityDate") & "") <> "" Then
                        lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(ddSav.Item("MaturityDate"), "dd/MMM/yyyy")
                        PrnMaturityDates = Format(ddSav.Item("MaturityDate"), "dd/MMM/yyyy")
                    End If
                    If Trim(ddSav.Item("GiftIssueDate") & "") <> "" Then
                        ChkGift.Checked = True
                        lblgiftIssueDates.Text = Format(ddSav.Item("GiftIssueDate"), "dd/MM/yyyy")
                    End If
                End If
                LblDubReason1.Text = ""
                ' Clears and rebuilds this node's SKSavTran work table. It combines the
                ' non-deleted rows of savtran and savtranl for this savings number and scheme, so
                ' every later query reads one merged history.
                conset.SKCLEAR("SKSavTran" & conset.Node_ID, conset.RepTranCon)
                conset.SKCREATE("select * INTO  " & conset.RepTranDB & ".Dbo.SKSavTran" & conset.Node_ID & " from savtran where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " union all select * from savtranl where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "", conset.TranCon)
                ' Qty counts earlier receipts (RecIss 'R' with a positive amount) in the work
                ' table. The next instalment number is Qty plus 1, so three earlier receipts give
                ' 4. The loop counts master rows and keeps the values of the last row it reads.
                ddSav = conset.SKDATA("select (select count(*) from  " & conset.RepTranDB & ".Dbo.SKSavTran" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and RecIss='R' and isnull(Amount,0)>0 ) Qty,* from savmaster S where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "   and isnull(s.de,'')<>'Y' ", conset.TranCon)
                Do While ddSav.Read = True
                    If Trim(ddSav.Item("DublicateReason") & "") <> "" Then
                        LblDubReason1.Text = "Duplicate Card Issue"
                        If Trim(ddSav.Item("DupCardIssDate") & "") <> "" Then LblDubReason1.Text = LblDubReason1.Text & " Date : " & Format(ddSav.Item("DupCardIssDate"), "dd/MMM/yyyy")
                        If Trim(ddSav.Item("DupCardIssTime") & "") <> "" Then LblDubReason1.Text = LblDubReason1.Text & "  " & Format(ddSav.Item("DupCardIssTime"), "hh:mm:ss tt") & "  "
                        LblDubReason1.Text = LblDubReason1.Text & " Reason : " & Trim(ddSav.Item("DublicateReason") & "")
                    End If
                    tcuscode = ddSav.Item("cuscode")
                    FixedAmount = UCase(Trim(ddSav.Item("FixedScheme") & ""))
                    ' Amount restriction stays on unless the master row says exactly "N". For
                    ' fixed schemes, the stored amount is prefilled as the receipt amount.
                    If UCase(Trim(ddSav.Item("RestrictAmount") & "")) = "N" Then RestrictAmountTF = False
                    JoinDate = Format(ddSav.Item("JDate"), "dd/MMM/yyyy")
                    HomePassBook = IIf(UCase(Trim(ddSav.Item("housecollection") & "")) = "Y", True, False)
                    TxtNo_Ins.Text = 1
                    If ddSav.Item("Qty") Is System.DBNull.Value = False Then TxtNo_Ins.Text = ddSav.Item("Qty") + 1
                    If UCase(Trim(FixedAmount)) = "Y" Then
                        If ddSav.Item("Amount") Is System.DBNull.Value = False Then TxtAmount.Text = ddSav.Item("Amount")
                    End If
                    SavCnt = SavCnt + 1
                Loop
                ' Stops when there are no master rows or more than one, or when the customer code
                ' is zero. Each stop comes after labels have been set, so the form may still show
                ' the partly loaded values.
                If SavCnt = 0 Then MsgBox("Invalid SavNo") : Exit Sub
                If SavCnt > 1 Then MsgBox("Multy SavNo Please Check") : Exit Sub
                If Val(tcuscode) = 0 Then MsgBox("CusCode Invalid in Savings Master Please Check") : Exit Sub
                ' The pending-balance and bad-debt checks only warn; the load continues after the
                ' message.
                ddSav = conset.SKDATA("Select * from SavMaster where isnull(PB,'')='Y' and SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and isnull(De,'')<>'Y'", conset.TranCon)
                If ddSav.Read = True Then MsgBox("Balance Exist Kindly Remove the Balance" & vbCrLf & "Reason : " & Trim(ddSav.Item("PBReason") & ""))
                ddSav = conset.SKDATA("Select * from " & conset.MAINDB & ".Dbo.Customer where isnull(BadDebts,'')='Y' and Cuscode in(Select distinct CusCode from SavMaster where SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and isnull(De,'')<>'Y')", conset.TranCon)
                If ddSav.Read = True Then MsgBox("Bad Debts Exist Kindly Remove in Customer" & vbCrLf & "Reason : " & Trim(ddSav.Item("baddebtsreason") & ""))
                ' The picture folder comes from PICTUREPATH. A customer with a stored picture name
                ' that exists in that folder gets that photo; every other case uses the default
                ' image.
                conset.PICTPATH = conset.SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                ImageName = ""
                ddSav = conset.SKDATA("select * from customer where Cuscode=" & tcuscode & " and isnull(de,'')<>'Y' ", conset.MainCon)
                If ddSav.Read = True Then
                    If ddSav.Item("pictpath") Is System.DBNull.Value = False Then
                        ImageName = ddSav.Item("pictpath")
                        ' Dir returns an empty string for a missing file, so a missing photo falls
                        ' back to lantalor.jpg. The same fallback is used when pictpath is null or
                        ' there is no customer row.
                        If Dir(conset.PICTPATH & "\" & ImageName) <> "" Then
                            PhotoPicture.Load(conset.PICTPATH & "/" & ImageName)
                        Else
                            PhotoPicture.Load(conset.SKCurDir & "\lantalor.jpg")
                        End If
                    Else
                        PhotoPicture.Load(conset.SKCurDir & "\lantalor.jpg")
                    End If
                Else
                    PhotoPicture.Load(conset.SKCurDir & "\lantalor.jpg")
                End If
                ddSav.Close()
                TxtCrOpeBalance.Text = ""
                ' The outstanding balance is issues minus all other entries for the customer.
                ' HAVING drops the row when the total is zero, so the box stays blank. For
                ' example, issues of 5000 and receipts of 3000 give 2000.00 in red, while a
                ' negative total shows in green.
                ddSav = conset.SKDATA("Select sum(case when RecIss='I' then Amount else -Amount end) Amount from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(tcuscode) & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<>0 ", conset.TranCon)
                If ddSav.Read = True Then
                    TxtCrOpeBalance.Text = Format(Val(ddSav.Item("Amount") & ""), "0.00")
                    If Val(Me.TxtCrOpeBalance.Text) > 0 Then
                        Me.TxtCrOpeBalance.ForeColor = Color.Red
                    Else
                        Me.TxtCrOpeBalance.ForeColor = Color.Green
                    End If
                End If
                ddSav.Close()

                STRSaving = ""
                ' SAVINGSCODE is read and checked again before the grid query, which also filters
                ' on savCode.
                STRSaving = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(STRSaving) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                savCode = Val(STRSaving)
                If Val(savCode) <= 0 Then MsgBox("Invalid Savings Account Code") : Exit Sub
                Dim SearchCon As New SqlClient.SqlConnection
                SearchCon.ConnectionString = conset.TranStr
                SearchCon.Open()
                ' Builds the instalment grid from the work table, ordered by receipt date and then
                ' instalment number. TotWt is a running weight over rows with an instalment number
                ' and receipt date not later than the current row. RecType is 'Advance' when the
                ' receipt date is after the server date.
                Dim DtTranl As New SqlDataAdapter("Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo,(select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=s.upstaff) Oper_Name,Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id,(Select top 1 Branch from " & conset.MAINDB & ".dbo.Branch where BranchCode=S.Branch)Branch,RefNo,Rno,isnull((select sum(isnull(Weight,0)) from  " & conset.RepTranDB & ".Dbo.SKSavTran" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt,UpStaff,schemecode,(case when RecDate>'" & Format(conset.ServerDate, "dd/MMM/yyyy") & "' then 'Advance' else 'Receipt' end) RecType,Recdate,(select top 1 AgentName from " & conset.MAINDB & ".Dbo.AgentMaster where AgentCode=s.AgentCode) AgentName,convert(varchar, UpDated, 103) + '  ' + LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)) EntryTime,BonusDetails,BonusAmt,(Select Top 1 MaturityDate from " & conset.TRANDB & ".Dbo.SavMaster where SavNo=S.SavNo) MaturityDate from  " & conset.RepTranDB & ".Dbo.SKSavTran" & conset.Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " order by RecDate,No_Ins", SearchCon)
                Dim DsTranl As New DataSet
                Dim RowCnt As Integer = 0
                Dim i As Integer = 0
                Dim DgvPrp As System.Windows.Forms.DataGridView
                DtTranl.Fill(DsTranl, "SKSavTranl" & conset.Node_ID)
                SearchCon.Close()
                DgvPrp = DataProduct
                DgvPrp.DataSource = Nothing
                DgvPrp.DataSource = DsTranl.Tables("SKSavTranl" & conset.Node_ID)
                ' Column indexes follow the SELECT order: 13 to 17 are RefNo, Rno, TotWt, UpStaff
                ' and schemecode, and 20 and 21 are AgentName and EntryTime. Reordering the query
                ' changes which columns these lines hide or widen.
                DgvPrp.Columns(0).Width = 25
                DgvPrp.Columns(1).Width = 75
                DgvPrp.Columns(2).Width = 60
                DgvPrp.Columns(3).Width = 50
                DgvPrp.Columns(4).Width = 50
                DgvPrp.Columns(5).Width = 20
                DgvPrp.Columns(6).Width = 60
                DgvPrp.Columns(13).Visible = False
                DgvPrp.Columns(14).Visible = False
                DgvPrp.Columns(15).Visible = False
                DgvPrp.Columns(16).Visible = False
                DgvPrp.Columns(17).Visible = False
                DgvPrp.Columns(20).Width = 150
                DgvPrp.Columns(21).Width = 125
                DgvPrp.RowsDefaultCellStyle.BackColor = Color.FromArgb(204, 225, 255)
                i = 0
                ' Rows marked as advance receipts are painted yellow on top of the default
                ' light-blue row colour.
                For i = 0 To DgvPrp.Rows.Count - 1
                    If UCase(Trim(DgvPrp("RecType", i).Value & "")) = "ADVANCE" Then
                        DgvPrp.Rows(i).DefaultCellStyle.BackColor = Color.Yellow
                    End If
                Next
                DgvPrp.Refresh()
                DgvPrp = Nothing
                LblAvgRate.Text = ""
                TxtTotAmount.Text = ""
                TxtTotIns.Text = ""
                TxtTotWeight.Text = ""
                TxtWeight.Text = ""
                ' One aggregate row gives the total amount, total weight and row count for the
                ' account. Each total box is filled only when its value is above zero, so an
                ' account with no receipts leaves the boxes blank.
                ddSav = conset.SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & conset.RepTranDB & ".Dbo.SKSavTran" & conset.Node_ID & " where Cuscode=" & savCode & " and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), conset.TranCon)
                Dim LStr As String = ""
                Do While ddSav.Read = True
                    LStr = ""
                    If ddSav.Item("NoIns") Is System.DBNull.Value = False Then LStr = ddSav.Item("NoIns")
                    If Val(LStr) > 0 Then TxtTotIns.Text = Format(Val(LStr), "0")
                    LStr = ""
                    If ddSav.Item("Amount") Is System.DBNull.Value = False Then LStr = ddSav.Item("Amount")
                    If Val(LStr) > 0 Then TxtTotAmount.Text = Format(Val(LStr), "0.00")
                    LStr = ""
                    If ddSav.Item("Weight") Is System.DBNull.Value = False Then LStr = ddSav.Item("Weight")
                    If Val(LStr) > 0 Then TxtTotWeight.Text = Format(Val(LStr), "0.000")
                    i = i + 1
                Loop
                ' The average rate is total amount divided by total weight, and needs both to be
                ' non-zero. For example, 50000 over 10.000 gives 5000.00.
                If Val(TxtTotWeight.Text) <> 0 And Val(TxtTotAmount.Text) <> 0 Then LblAvgRate.Text = "Average Rate : " & Format(Val(Val(TxtTotAmount.Text) / Val(TxtTotWeight.Text)), "0.00")
                ' The address panel is a ListView. Clear removes both columns and items, and the
                ' single column header carries the customer name at width 500.
                With LstAdd
                    .Items.Clear()
                    .Clear()
                    ddSav = conset.SKDATA("select * from Customer where cuscode=" & Val(tcuscode), conset.MainCon)
                    i = 0
                    Do While ddSav.Read = True
                        .Clear()
                        .Columns.Add(IIf(ddSav.Item("cusname") & "" = "", "", ddSav.Item("cusname")), 500, HorizontalAlignment.Left)
                        CustomerName = IIf(ddSav.Item("cusname") & "" = "", "", ddSav.Item("cusname"))
                        Salutation = IIf(ddSav.Item("Salutation") & "" = "", "", ddSav.Item("Salutation"))
                        ' For this set of company codes the name is used as stored. Otherwise it
                        ' gets the salutation and a dot in front, or "Mr/Ms." when the salutation
                        ' is blank, so "Dr" and "Kumar" become "Dr.Kumar".
                        If UCase(Trim(conset.compcode)) = "ANNAI" Or UCase(Trim(conset.compcode)) = "KOVIL" Or UCase(Trim(conset.compcode)) = "HOANN" Or UCase(Trim(conset.compcode)) = "CPRVK" Or UCase(Trim(conset.compcode)) = "CPRPP" Or UCase(Trim(conset.compcode)) = "CPRPK" Or UCase(Trim(conset.compcode)) = "CPRRP" Or UCase(Trim(conset.compcode)) = "CPRSK" Or UCase(Trim(conset.compcode)) = "CPRSY" Or UCase(Trim(conset.compcode)) = "CPRER" Or UCase(Trim(conset.compcode)) = "CPRSV" Or UCase(Trim(conset.compcode)) = "CPRTC" Or UCase(Trim(conset.compcode)) = "CPRSG" Or UCase(Trim(conset.compcode)) = "CPRCO" Then
                        Else
                            If Trim(Salutation) <> "" Then
                                CustomerName = Salutation & "." & CustomerName
                            Else
                                CustomerName = "Mr/Ms." & CustomerName
                            End If
                        End If
                        ' Each non-blank customer field is added as its own panel line in a fixed
                        ' order: ID, the sof and cof fields, door number, address lines, area,
                        ' city with pincode, phone and mobile. Blank fields are skipped.
                        LStr = ""
                        LStr = IIf(ddSav.Item("Oper_ShName") & "" = "", "", ddSav.Item("Oper_ShName"))
                        If Trim(LStr) <> "" Then .Items.Add("Cus_ID : " & Trim(LStr))

                        LStr = ""
                        LStr = IIf(ddSav.Item("sof") & "" = "", "", ddSav.Item("sof"))
                        If Trim(LStr) <> "" Then .Items.Add(Trim(LStr))

                        LStr = ""
                        LStr = IIf(ddSav.Item("cof") & "" = "", "", ddSav.Item("cof"))
                        If Trim(LStr) <> "" Then .Items.Add(Trim(LStr))

                        LStr = ""
                        LStr = IIf(ddSav.Item("doorno") & "" = "", "", ddSav.Item("doorno"))
                        If Trim(LStr) <> "" Then .Items.Add(Trim(LStr))

                        LStr = ""
                        LStr = IIf(ddSav.Item("add1") & "" = "", "", ddSav.Item("add1"))
                        If Trim(LStr) <> "" Then .Items.Add(Trim(LStr))

                        LStr = ""
                        LStr = IIf(ddSav.Item("add2") & "" = "", "", ddSav.Item("add2"))
                        If Trim(LStr) <> "" Then .Items.Add(Trim(LStr))

                        LStr = ""
                        LStr = IIf(ddSav.Item("add3") & "" = "", "", ddSav.Item("add3"))
                        If Trim(LStr) <> "" Then .Items.Add(Trim(LStr))

                        LStr = ""
                        LStr = IIf(ddSav.Item("area") & "" = "", "", ddSav.Item("area"))
                        If Trim(LStr) <> "" Then .Items.Add(Trim(LStr))

                        LStr = ""
                        LStr = IIf(ddSav.Item("city") & "" = "", "", ddSav.Item("city")) & "   " & IIf(ddSav.Item("pincode") & "" = "", "", ddSav.Item("pincode"))
                        If Trim(LStr) <> "" Then .Items.Add(Trim(LStr))

                        LStr = ""
                        LStr = IIf(ddSav.Item("phone") & "" = "", "", ddSav.Item("phone"))
                        If Trim(LStr) <> "" Then .Items.Add(Trim(LStr))

                        ' SMS sending stays on unless the customer's sms field is "N". The mobile
                        ' number and email are kept for later use even though the email is not
                        ' shown in the panel.
                        SMSSendYN = True
                        LStr = ""
                        LStr = IIf(ddSav.Item("sms") & "" = "", "", ddSav.Item("sms"))
                        If UCase(Trim(LStr)) = "N" Then SMSSendYN = False

                        LStr = ""
                        LStr = IIf(ddSav.Item("cell") & "" = "", "", ddSav.Item("cell"))
                        MobileNo = ""
                        If Trim(LStr) <> "" Then
                            .Items.Add(Trim(LStr))
                            MobileNo = Trim(LStr)
                        End If
                        CustEmailID = ""
                        LStr = ""
                        LStr = IIf(ddSav.Item("Email") & "" = "", "", ddSav.Item("Email"))
                        If Trim(LStr) <> "" Then
                            CustEmailID = Trim(LStr)
                        End If
                        i = i + 1
                    Loop
                    ' Savings remarks go after a blank line at the bottom of the panel. i stays 0
                    ' only when no customer row was read.
                    If Trim(Savremarks) <> "" Then .Items.Add("") : .Items.Add(Savremarks)


                    If i = 0 Then
                        MsgBox("Party Name Invalid")
                    End If
                End With
                TxtBankchargesOld.Text = ""
                CboBankOld.Text = ""
                ' Gold and silver rates for the receipt date use purities taken from parameters.
                ' Formatting the date and converting it back with CDate drops the time part.
                TxtGRate.Text = conset.bullion(CDate(Format(DtpRecDate.Value, "dd/MMM/yyyy")), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
                TxtSRate.Text = conset.bullion(CDate(Format(DtpRecDate.Value, "dd/MMM/yyyy")), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
                ' For this set of company codes any matching scheme row starts the due-month
                ' maturity calculation. For other companies the scheme also needs DueBonus set to
                ' 'Y'.
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    ddSav = conset.SKDATA("select * from Scheme where Schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "  ", conset.MainCon)
                Else
                    ddSav = conset.SKDATA("select * from Scheme where Schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(DueBonus,'')='Y' ", conset.MainCon)
                End If
                If ddSav.Read = True Then
                    Dim DueMonth As Date
                    Dim TotDueMonth As Integer = 0
                    Dim MFloat As Integer = 0
                    ' The base maturity is the join date plus MaturityDays when that value is
                    ' positive, otherwise the join date plus the number of months in Txtmonths.
                    ' For example, 10/Jan/2023 plus 11 months gives 10/Dec/2023.
                    If Val(ddSav.Item("MaturityDays") & "") > 0 Then
                        DueMonth = DateAdd(DateInterval.Day, Val(ddSav.Item("MaturityDays") & ""), JoinDate)
                    Else
                        DueMonth = DateAdd(DateInterval.Month, Val(Txtmonths.Text), JoinDate)
                    End If
                    ' Each receipt's month offset from the join date is compared with its position
                    ' in date order, counted from 0. The largest gap becomes the extension.
                    ' Offsets 0, 1 and 4 give gaps 0, 0 and 2, so maturity moves 2 months later,
                    ' from 10/Dec/2023 to 10/Feb/2024.
                    ddSav = conset.SKDATA("select Datediff([m],'" & Format(JoinDate, "dd/MMM/yyyy") & "',RecDate) DueMonth,RecDate from  " & conset.RepTranDB & ".Dbo.SKSavTran" & conset.Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' Order by RecDate", conset.TranCon)
                    Do While ddSav.Read = True
                        If Val(ddSav.Item("duemonth") & "") > MFloat Then
                            If Val(TotDueMonth) < Val(Val(ddSav.Item("duemonth") & "") - MFloat) Then TotDueMonth = Val(Val(ddSav.Item("duemonth") & "") - MFloat)
                        End If
                        MFloat = MFloat + 1
                    Loop
                    If Val(TotDueMonth) > 0 Then
                        DueMonth = DateAdd(DateInterval.Month, Val(TotDueMonth), DueMonth)
                    End If
                    lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(DueMonth, "dd/MMM/yyyy")
                    PrnMaturityDates = Format(DueMonth, "dd/MMM/yyyy")
                End If

                ' For these company and scheme pairs, the amount is the first grid row's weight
                ' times the gold rate, rounded to a whole number. For example, 2.500 times 6000
                ' gives 15000.
                If UCase(Trim(conset.compcode)) = "SRRD9" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 8 Then
                    TxtAmount.Text = Format(Val(DataProduct("Weight", 0).Value & "") * Val(TxtGRate.Text), "0")
                ElseIf UCase(Trim(conset.compcode)) = "AEJ12" And (Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 16 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 17) Then
                    TxtAmount.Text = Format(Val(DataProduct("Weight", 0).Value & "") * Val(TxtGRate.Text), "0")
                End If


                ' For this set of company codes the amount key handler is called directly with
                ' conset.E1, so the load moves on without the operator pressing a key there. Other
                ' companies get focus on the amount box.
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Or UCase(Trim(conset.compcode)) = "SRR99" Or UCase(Trim(conset.compcode)) = "SRRAA" Or UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Or UCase(Trim(conset.compcode)) = "SRRAT" Then
                    TxtAmount_KeyDown(TxtAmount, conset.E1)
                Else
                    TxtAmount.Focus()
                End If
            Else
                MsgBox("Please Fill Saving No")
                CboSavNo.Focus()
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape saves only when receipts are queued and the operator confirms. For cash
            ' payments with a positive CASHRECEIVEDLIMIT, an amount above the limit stops the
            ' save.
            If Me.LstView.Items.Count > 0 Then
                If MsgBox("Confirm Save", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "LANTALOR SAVINGS") = MsgBoxResult.Yes Then
                    Dim Mlimit As Double = 0.0
                    Mlimit = Val(Trim(conset.SKPARAMCONTROL("CASHRECEIVEDLIMIT", "PARAMLONG")))
                    If Val(Mlimit) > 0 And Me.RadioCash.Checked = True Then
                        If Val(TxtAmount.Text) > Val(Mlimit) Then MsgBox("Cash Limit " & Val(Mlimit)) : Exit Sub
                    End If
                    SaveTran()
                    ' After SaveTran the queue list is rebuilt empty with its full column set.
                    ' Zero-width columns hold the account code, contra, customer code and card
                    ' account code without showing them.
                    Dim ListVw As System.Windows.Forms.ListView = LstView
                    ListVw.Items.Clear()
                    ListVw.Clear()
                    ListVw.Columns.Add("Nos", 40, HorizontalAlignment.Right)
                    ListVw.Columns.Add("Sav_No", 110, HorizontalAlignment.Left)
                    ListVw.Columns.Add("Amount", 75, HorizontalAlignment.Right)
                    ListVw.Columns.Add("Weight", 75, HorizontalAlignment.Right)
                    ListVw.Columns.Add("InsNo", 75, HorizontalAlignment.Right)
                    ListVw.Columns.Add("Remarks", 155, HorizontalAlignment.Left)
                    ListVw.Columns.Add("SchemeCode", 35, HorizontalAlignment.Right)
                    ListVw.Columns.Add("Rate", 75, HorizontalAlignment.Right)
                    ListVw.Columns.Add("Counter", 75, HorizontalAlignment.Right)
                    ListVw.Columns.Add("Branch", 100, HorizontalAlignment.Left)
                    ListVw.Columns.Add("PayType", 65, HorizontalAlignment.Left)
                    ListVw.Columns.Add("ChDDDate", 65, HorizontalAlignment.Right)
                    ListVw.Columns.Add("ChDDNo", 65, HorizontalAlignment.Right)
                    ListVw.Columns.Add("AcctCode", 0, HorizontalAlignment.Right)
                    ListVw.Columns.Add("Contra", 0, HorizontalAlignment.Right)
                    ListVw.Columns.Add("TCuscode", 0, HorizontalAlignment.Right)
                    ListVw.Columns.Add("MobileNo", 65, HorizontalAlignment.Right)
                    ListVw.Columns.Add("CustomerName", 200, HorizontalAlignment.Left)
                    ListVw.Columns.Add("BankCharges", 75, HorizontalAlignment.Left)
                    ListVw.Columns.Add("CreditCardAcCode", 0, HorizontalAlignment.Right)
                    ListVw.Columns.Add("RecNo", 65, HorizontalAlignment.Right)
                    ListVw.Columns.Add("MachineDetails", 200, HorizontalAlignment.Left)
                    ListVw.Columns.Add("AgentCode", 65, HorizontalAlignment.Right)
                    ListVw.Columns.Add("RecDate", 65, HorizontalAlignment.Right)
                    ListVw.Columns.Add("EmailID", 65, HorizontalAlignment.Right)
                    ListVw = Nothing
                    ' After saving, focus goes back to the savings-number box for the same company
                    ' codes that skip the amount key. All other companies go to the grid.
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Or UCase(Trim(conset.compcode)) = "SRR99" Or UCase(Trim(conset.compcode)) = "SRRAA" Or UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Or UCase(Trim(conset.compcode)) = "SRRAT" Then
                        CboSavNo.Focus()
                    Else
                        DataProduct.Focus()
                    End If
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.F8 Then
            If Trim(CboSavNo.Text) <> "" Then
                Dim Ans As String
                ' Yes sets Remainder to 'Y' and No sets it to 'N'; both clear Transfered on every
                ' master row with this savings number. Any other answer changes nothing.
                Ans = MsgBox("Remainder [Y] Yes   [N] No" & " [CANCEL] Exit This Savings No : " & Trim(CboSavNo.Text), MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, "J.Doe")
                If Ans = vbYes Then
                    If Not conset.SKCREATE("UpDate SavMaster Set Transfered='',Remainder='Y' where SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "'", conset.TranCon) Then
                        MsgBox("Error Kindly ReTry")
                    Else
                        MsgBox("Success")
                    End If
                ElseIf Ans = vbNo Then
                    If Not conset.SKCREATE("UpDate SavMaster Set Transfered='',Remainder='N' where SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "'", conset.TranCon) Then
                        MsgBox("Error Kindly ReTry")
                    Else
                        MsgBox("Success")
                    End If
                Else
                End If
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Dim DtTranl As SqlDataAdapter
            Dim SearchCon As New SqlClient.SqlConnection
            SearchCon.ConnectionString = conset.TranStr
            SearchCon.Open()
            ' F1 rebinds the combo to the distinct open, non-deleted savings numbers, limited to
            ' the current scheme when scheme selection is on. Binding the DataSource replaces any
            ' items that were added by hand.
            If conset.SchemeSelect = True Then
                DtTranl = New SqlClient.SqlDataAdapter("select SavNo from SavMaster where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')<>'Y' and isnull(de,'')<>'Y'  group by SavNo order by SavNo", SearchCon)
            Else
                DtTranl = New SqlClient.SqlDataAdapter("select SavNo from SavMaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' group by SavNo  order by SavNo", SearchCon)
            End If
            Dim RowCnt As Integer = 0
            Dim i As Integer = 0
            Dim DsTranl As New DataSet
            DtTranl.Fill(DsTranl, "SKSavTranCbo" & conset.Node_ID)
            With CboSavNo
                .DataSource = Nothing
                .DataSource = DsTranl.Tables("SKSavTranCbo" & conset.Node_ID)
                .ValueMember = "SavNo"
                .DisplayMember = "SavNo"
                .Refresh()
            End With
            SearchCon.Close()
        End If
    End Sub
End Class
