' Builds a report of non-cash collections (card, cheque, money order, DD, online) over a date
' range, filtered by the checked branches, cash counters and collection types. CmdView_Click turns
' the checked list items into SQL fragments and copies matching SavTran and collection rows into a
' per-node scratch table, CARDDET plus Node_ID. It then reads that table back with header,
' subtotal and grand-total rows marked by Sno codes, binds the result to MsfReport and colours
' rows by Sno. Grid keys print (Ctrl+P), export to Excel (F4) or edit a row's cheque/card number
' (F3), so View must run first. The remaining handlers move focus on Enter, reload lists on F1 and
' tint the focused control.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Public Class FrmCardCollectionReport
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim Saved As Boolean
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim r As Integer = 0
    Dim PrintName As String
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno, cuscode, Ecuscode As Double
    Dim b As String
    Dim CAmt, CWt, CTotAmt, CTotWt As Double
    Dim DAmt, DWt, DTotAmt, DTotWt As Double


    Dim SavingsAllow, LoanAllow, DepositAllow, FinanceAllow As Boolean

    ''' <summary>
    ''' Runs on every activation, not only the first, so the size is forced back to 1250x650 and
    ''' other forms are minimised whenever this form comes to the front.
    ''' </summary>
    Private Sub FrmCardCollectionReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()

    End Sub

    Private Sub FrmCardCollectionReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Before this form goes away, the main form's picture is shown again and the main form's
    ''' ViewSet is called.
    ''' </summary>
    Private Sub FrmCardCollectionReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' The collection-type texts added here are matched word for word in CmdView_Click, and index 0
    ''' must stay "ALL", because the view code tests Items(0) for it.
    ''' </summary>
    Private Sub FrmCardCollectionReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        With CboCollType
            .Items.Clear()
            .Clear()
            .Columns.Add("", 500, HorizontalAlignment.Left)
            .Items.Add("ALL")
            .Items.Add("CREDIT CARD")
            .Items.Add("MONEY ORDER")
            .Items.Add("CHEQUE")
            .Items.Add("ONLINE")
            .Items.Add("DD")
            .Items.Add("MOBILE DATA")
        End With
        ' With DEFAULTBRANCHCODE at 0, branches come back in name order. Otherwise a union tags
        ' the default branch with Rno 1 and the rest with Rno 2, so ordering by rno puts the
        ' default branch at the top. Example: a default of 4 lists branch 4 first, then every
        ' other active branch.
        CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        ' Every cash counter gets code 0, so the view code filters on the name part of the item
        ' text and maps names back to codes in SQL.
        LstCashCounter = FillListView(LstCashCounter, 550, "Select Distinct CashCounterName Name,0 Code from CashCounter where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        CboBranch.Focus()
    End Sub
    ''' <summary>
    ''' MdiParent is set before the main form is shown, so this form opens as a child inside it.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Every open form whose Tag is not "mainform" and whose Name differs from this form's is
    ''' minimised, leaving this report and the main form in view.
    ''' </summary>
    Private Sub VisibleSep()
        Dim Separate As Form
        For Each Separate In Application.OpenForms
            If Trim(Separate.Tag) <> "mainform" And Trim(Separate.Name) <> Me.Name Then
                Separate.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim TitleFont As CellStyle
        Dim TitleFont1 As CellStyle
        Dim FrFont As CellStyle
        Dim ToFont As CellStyle
        Dim NotesFont As CellStyle
        Dim bosStyle As CellStyle
        Dim SihStyle As CellStyle
        Dim BlueStyle As CellStyle
        Dim GreenStyle As CellStyle
        Dim RoseStyle As CellStyle
        Dim PinkStyle As CellStyle
        Dim GrayStyle As CellStyle
        Dim OrgStyle As CellStyle
        ' At least one branch must be checked. CboBranch_Leave lets the user leave the list empty,
        ' so this check is what stops the query.
        If CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical, "R.Mohan")
            Exit Sub
        End If
        With MsfReport
            ' A zero user code on the main screen means no valid login, and the report is refused.
            If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
                MsgBox("Invalid Login Kindly Re_Login")
                Exit Sub
            End If
            Dim BRNCODE As String = ""
            ''-------------Branch
            With CboBranch
                For I = 0 To .Items.Count - 1
                    If .Items(I).Checked = True Then
                        ' Takes the text after the first backtick of each checked item as a
                        ' number. Example: "NORTH`3" gives InStr 6, Mid from 7 gives "3", Val
                        ' gives 3. With no backtick, InStr is 0 and Val reads the whole text.
                        BRNCODE = BRNCODE & Val(Trim(Mid(.Items.Item(I).Text, InStr(Trim(.Items.Item(I).Text), "`") + 1))) & ","
                    End If
                Next
            End With
            If Trim(BRNCODE) = "" Then
            Else
                If Trim(BRNCODE) = "0" Then
                Else
                    ' The trailing comma is cut off and the list is wrapped as a filter on alias
                    ' D. Example: "3,5," becomes " and D.branch in(3,5) ". The same fragment is
                    ' later added to all three selects.
                    If Mid(Trim(BRNCODE), Len(Trim(BRNCODE)), 1) = "," Then
                        BRNCODE = Mid(RTrim(BRNCODE), 1, Len(RTrim(BRNCODE)) - 1)
                        BRNCODE = " and D.branch in(" & BRNCODE & ") "
                    Else

                    End If
                End If
            End If
            ''------------------------------
            ''---------CashCounter 
            Dim ICashcounter As String = ""
            With LstCashCounter
                For I = 0 To .Items.Count - 1
                    If .Items(I).Checked = True Then
                        ' Each checked item's text must contain a backtick, because the name is
                        ' taken as the part before it. Embedded quotes are doubled, so a name like
                        ' O'NEIL becomes the literal 'O''NEIL'.
                        ICashcounter = ICashcounter & "'" & Replace(Trim(Mid(.Items.Item(I).Text, 1, InStr(Trim(.Items.Item(I).Text), "`") - 1)), "'", "''") & "',"
                    End If
                Next
            End With
            If Trim(ICashcounter) = "" Then

            Else

                If Trim(ICashcounter) = "0" Then
                Else
                    If Mid(Trim(ICashcounter), Len(Trim(ICashcounter)), 1) = "," Then
                        ICashcounter = Mid(RTrim(ICashcounter), 1, Len(RTrim(ICashcounter)) - 1)
                        ' Names are mapped back to codes through a subquery, so a name shared by
                        ' several cash counters includes all of their codes.
                        ICashcounter = " and D.CashCounterCode in(Select distinct CashCounterCode from " & MAINDB & ".Dbo.CashCounter where CashcounterName in(" & Trim(ICashcounter) & ")) "
                    Else

                    End If
                End If
            End If
            Dim StrQry As String = ""
            Dim StrQry1 As String = ""
            Dim NewStr As String = ""
            Dim ChkCon As Boolean = False
            Dim CardChk As Boolean = False
            With CboCollType
                ' "ALL" checked, or nothing checked at all, means every flag: R, O, Q, MO and DD.
                ' Setting both ChkCon and CardChk then means no Remarks filter is added below.
                If .Items(0).Checked = True Then
                    NewStr = " and isnull(flag,'') in('R','O','Q','MO','DD') "
                    ChkCon = True
                    CardChk = True
                Else
                    If .CheckedItems.Count <= 0 Then
                        NewStr = " and isnull(flag,'') in('R','O','Q','MO','DD') "
                        ChkCon = True
                        CardChk = True
                    Else
                        ' Each checked type adds its flag, with a comma before it when the list
                        ' already has something. ONLINE and MOBILE DATA both add 'O'. ONLINE sets
                        ' CardChk and MOBILE DATA sets ChkCon, and the Remarks test below uses
                        ' those two flags to tell them apart.
                        For I = 1 To .Items.Count - 1
                            If .Items(I).Checked = True Then
                                If .Items(I).Text = "CREDIT CARD" Then
                                    If Trim(NewStr) <> "" Then
                                        NewStr = NewStr & ","
                                    End If
                                    NewStr = NewStr & "'R'"
                                ElseIf .Items(I).Text = "CHEQUE" Then
                                    If Trim(NewStr) <> "" Then
                                        NewStr = NewStr & ","
                                    End If
                                    NewStr = NewStr & "'Q'"
                                ElseIf .Items(I).Text = "ONLINE" Then
                                    If Trim(NewStr) <> "" Then
                                        NewStr = NewStr & ","
                                    End If
                                    NewStr = NewStr & "'O'"
                                    CardChk = True
                                ElseIf .Items(I).Text = "MOBILE DATA" Then
                                    If Trim(NewStr) <> "" Then
                                        NewStr = NewStr & ","
                                    End If
                                    NewStr = NewStr & "'O'"
                                    ChkCon = True
                                ElseIf .Items(I).Text = "DD" Then
                                    If Trim(NewStr) <> "" Then
                                        NewStr = NewStr & ","
                                    End If
                                    NewStr = NewStr & "'DD'"
                                ElseIf .Items(I).Text = "MONEY ORDER" Then
                                    If Trim(NewStr) <> "" Then
                                        NewStr = NewStr & ","
                                    End If
                                    NewStr = NewStr & "'MO'"
                                End If
                            End If
                        Next
                        If Trim(NewStr) <> "" Then
                            NewStr = " and isnull(Flag,'') in(" & NewStr & ") "
                        End If
                    End If
                End If
            End With
            ' ChkCon False (MOBILE DATA unchecked) drops rows remarked ONLINEDATA. Only MOBILE
            ' DATA without ONLINE keeps only ONLINEDATA rows. Both checked gives no Remarks
            ' filter. Example: ONLINE alone gives flag in('O') and Remarks<>'ONLINEDATA'. These
            ' column names are unqualified, so the fragment works in all three selects.
            If ChkCon = False Then
                NewStr = NewStr & " and isnull(Remarks,'')<>'ONLINEDATA' "
            Else
                If ChkCon = True And CardChk = False Then
                    NewStr = NewStr & " and isnull(Remarks,'')='ONLINEDATA' "
                End If
            End If
            ' SELECT ... INTO on the first branch of the UNION ALL creates the scratch table from
            ' the whole union. SavTran rows get EntryPoint 'CHIT' and Sno 1. Times keeps the last
            ' 7 characters of style 100, so "Jan  5 2024  9:05AM" becomes "9:05AM". Flag 'O' with
            ' ONLINEDATA is shown as MOBILE DATA. RecIss 'I' keeps Amount positive, anything else
            ' negates it.
            StrQry = "select LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)) Times,'CHIT' EntryPoint,Branch,RefNo,YearControl,SavNo BillNos,isnull(SavNo,'') + ' ' + isnull(Remarks1,'') Remarks1,1 Sno,(case when flag='O' and isnull(Remarks,'')='ONLINEDATA' then 'MOBILE DATA' else (Select Top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag) end) Flags,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,(Select Top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,RecIssNo,CONVERT(varchar,RecDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) BankName,isnull(MachineDetails,'') + (case when isnull(Remarks,'')='ONLINEDATA' then '' else ' ' + isnull(Remarks,'') end) Remarks,cast(isnull(Remarks,'') as varchar(100))+ cast(isnull(ChqNo,'') as varchar(100)) CardNo,(Case when isnull(RecIss,'')='I' then Amount else -isnull(Amount,0) end) Amount,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) Staff,RecDate RDate into CARDDET" & Trim(Node_ID) & " from " & TRANDB & ".Dbo.SavTran D where isnull(de,'')<>'Y' and reciss='I' and RecDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & NewStr & BRNCODE & ICashcounter
            StrQry = StrQry & " "
            StrQry = StrQry & " union all"
            ' Collection bills numbered ON... or JO... are tagged Sno 20, and all other collection
            ' bills in the next select are tagged Sno 10. The two selects split the rows by
            ' prefix, so each collection row lands in exactly one of them.
            StrQry = StrQry & " select LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)) Times,EntryPoint,Branch,RefNo,YearControl,BillNo BillNos,isnull(Remarks1,'') Remarks1,20 Sno,(case when flag='O' and isnull(Remarks,'')='ONLINEDATA' then 'MOBILE DATA' else (Select Top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag) end) Flags,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,(Select Top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,RecIssNo,CONVERT(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) BankName,isnull(Remarks,'') Remarks,isnull(ChqNo,'') CardNo,(Case when isnull(RecIss,'')='I' then Amount else -isnull(Amount,0) end) Amount,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) Staff,RDate from " & TRANDB & ".Dbo.collection D where isnull(de,'')<>'Y' and (billno like 'ON%' or billno like 'JO%')  and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & NewStr & BRNCODE & ICashcounter
            StrQry = StrQry & " union all"
            StrQry = StrQry & " select LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)) Times,EntryPoint,Branch,RefNo,YearControl,BillNo BillNos,isnull(Remarks1,'') Remarks1,10 Sno,(case when flag='O' and isnull(Remarks,'')='ONLINEDATA' then 'MOBILE DATA' else (Select Top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag) end) Flags,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,(Select Top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,RecIssNo,CONVERT(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where Cuscode=D.CusCode) BankName,isnull(Remarks,'') Remarks, isnull(ChqNo,'') CardNo,(Case when isnull(RecIss,'')='I' then Amount else -isnull(Amount,0) end) Amount,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) Staff,RDate from " & TRANDB & ".Dbo.collection D where isnull(de,'')<>'Y' and billno not like 'ON%' and  billno not like 'JO%'  and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & NewStr & BRNCODE & ICashcounter
            StrQry = StrQry & " order by sno"
            ' SELECT INTO fails if the target table already exists, so this node's scratch table
            ' is cleared first. If the create step reports False, the report stops before anything
            ' reads the table.
            SKCLEAR("CARDDET" & Trim(Node_ID), RepTranCon)
            If SKCREATE(StrQry, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.OkOnly Xor MsgBoxStyle.Critical, "R.Mohan")
                Exit Sub
            End If
            ' Detail rows all get Sno 1. Positive Amount goes to Receipt and negative goes to
            ' Issue as a positive number, so each row fills only one of the two. BankNameS is the
            ' bank when the summary box is checked and Null otherwise, and it is the first sort
            ' key.
            StrQry = "select 1 Sno,CusName,Cell,RecIssNo BillNo,Dates BillDate,BankName,CardNo,Remarks,(Case when isnull(Amount,0)>0 then Amount else Null End) Receipt,(Case when isnull(Amount,0)<0 then isnull(Amount,0)*-1 else Null End) Issue,Staff,RDate,Times," & IIf(ChkBankSummary.Checked = True, "BankName", "Null") & " BankNameS,isnull(Remarks1,'') Remarks1,BillNos,RefNo,YearControl,Branch,ISNULL(EntryPoint,'SALES') EntryPoint  from CARDDET" & Trim(Node_ID) & " "
            If ChkBankSummary.Checked = True Then
                StrQry = StrQry & " union all "
                ' Summary mode only: one Sno -1 header row per bank. Its EntryPoint is empty so it
                ' sorts before every entry point of that bank.
                StrQry = StrQry & " select -1 Sno,BankName CusName,Null Cell,Null BillNo,Null BillDate,Null BankName,Null CardNo,Null Remarks,Null Receipt,Null Issue,Null Staff,Null RDate,Null Times," & IIf(ChkBankSummary.Checked = True, "BankName", "Null") & " BankNameS,Null Remarks1,Null BillNos,Null RefNo,Null YearControl,Null Branch,'' EntryPoint from CARDDET" & Trim(Node_ID) & "  group by bankname  "
                StrQry = StrQry & " union all "
                ' A per-bank total with Sno 998. Its EntryPoint is a run of Z's so it sorts after
                ' all entry points of its bank. The HAVING clause drops banks whose amounts net to
                ' zero.
                StrQry = StrQry & " select 998 Sno,cast(isnull(BankName,'') as varchar(100)) + ' TOTAL' Details,Null Cell,Null BillNo,Null BillDate,Null BankName,Null CardNo,Null Remarks,sum(Case when isnull(Amount,0)>0 then Amount else Null End) Receipt,sum(Case when isnull(Amount,0)<0 then isnull(Amount,0)*-1 else Null End) Issue,Null Staff,Null RDate,Null Times," & IIf(ChkBankSummary.Checked = True, "BankName", "Null") & " BankNameS,Null Remarks1,Null BillNos,Null RefNo,Null YearControl,Null Branch,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' EntryPoint  from CARDDET" & Trim(Node_ID) & " group by bankname "
                StrQry = StrQry & " having sum(ISNULL(Amount,0))<>0"
            End If
            StrQry = StrQry & " union all"
            ' One Sno 0 header row per entry point (per bank and entry point in summary mode). A
            ' null EntryPoint is shown as SALES.
            StrQry = StrQry & " select 0 Sno,ISNULL(EntryPoint,'SALES') Details,Null Cell,Null BillNo,Null BillDate,Null BankName,Null CardNo,Null Remarks,Null Receipt,Null Issue,Null Staff,Null RDate,Null Times," & IIf(ChkBankSummary.Checked = True, "BankName", "Null") & " BankNameS,Null Remarks1,Null BillNos,Null RefNo,Null YearControl,Null Branch,ISNULL(EntryPoint,'SALES') EntryPoint  from CARDDET" & Trim(Node_ID) & " "
            If ChkBankSummary.Checked = True Then
                StrQry = StrQry & "  group by ISNULL(EntryPoint,'SALES'),bankname "
            Else
                StrQry = StrQry & " group by ISNULL(EntryPoint,'SALES')"
            End If
            StrQry = StrQry & " union all "
            ' Sno 2 subtotals per entry point (and per bank in summary mode), skipped when the net
            ' amount is zero. Sorting on sno puts them after the Sno 1 detail rows.
            StrQry = StrQry & " select 2 Sno,'TOTAL' Details,Null Cell,Null BillNo,Null BillDate,Null BankName,Null CardNo,Null Remarks,sum(Case when isnull(Amount,0)>0 then Amount else Null End) Receipt,sum(Case when isnull(Amount,0)<0 then isnull(Amount,0)*-1 else Null End) Issue,Null Staff,Null RDate,Null Times," & IIf(ChkBankSummary.Checked = True, "BankName", "Null") & " BankNameS,Null Remarks1,Null BillNos,Null RefNo,Null YearControl,Null Branch,ISNULL(EntryPoint,'SALES') EntryPoint  from CARDDET" & Trim(Node_ID) & " "
            If ChkBankSummary.Checked = True Then
                StrQry = StrQry & "  group by bankname,ISNULL(EntryPoint,'SALES') "
            Else
                StrQry = StrQry & " group by ISNULL(EntryPoint,'SALES') "
            End If
            StrQry = StrQry & " having sum(ISNULL(Amount,0))<>0"
            StrQry = StrQry & " union all "
            ' The single grand total has Z-filled BankNameS and EntryPoint so it sorts last.
            ' Without the summary, every other row has a Null BankNameS, which sorts first in SQL
            ' Server. The grand total row is missing when all amounts net to zero.
            StrQry = StrQry & " select 999 Sno,'GRAND TOTAL' Details,Null Cell,Null BillNo,Null BillDate,Null BankName,Null CardNo,Null Remarks,sum(Case when isnull(Amount,0)>0 then Amount else Null End) Receipt,sum(Case when isnull(Amount,0)<0 then isnull(Amount,0)*-1 else Null End) Issue,Null Staff,Null RDate,Null Times,'ZZZZZZZZZZZZZZZZZZZZZ' BankNameS,Null Remarks1,Null BillNos,Null RefNo,Null YearControl,Null Branch,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' EntryPoint  from CARDDET" & Trim(Node_ID) & " "
            StrQry = StrQry & " having sum(ISNULL(Amount,0))<>0"
            ' Resulting order without the summary: for each entry point, the Sno 0 header, then
            ' the details by BillNo, then the Sno 2 total, and finally the grand total. With the
            ' summary, each bank opens with its -1 header and closes with its 998 total.
            StrQry = StrQry & " order by BankNames,EntryPoint,sno,BillNo"
            Dim cn As New SqlConnection
            cn.ConnectionString = RepTranStr
            Dim da As New SqlDataAdapter(StrQry, cn)
            Dim ds As New DataSet
            ' The table is filled over a new connection built from RepTranStr. It must reach the
            ' same scratch table that RepTranCon just created.
            da.Fill(ds, "SKPurDetails" & Node_ID)
            .DataSource = Nothing
            .DataSource = ds.Tables("SKPurDetails" & Node_ID)
            ' Columns are hidden by position, so adding or reordering fields in the select list
            ' changes which ones are hidden. F3 still reads BillNos, RefNo, YearControl, Branch
            ' and RDate by name, so those fields must stay in the query even while hidden.
            .Cols(0).Visible = False

            .Cols(10).Visible = False
            .Cols(13).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Visible = False
            .Cols(19).Visible = False

            .Refresh()


            ' Style names do not match their colours ("Orange" is red, "Blue" is medium purple,
            ' "Rose" is pink, "Yellow" is light yellow). Go by the BackColor set on each one.
            NotesFont = Nothing
            NotesFont = .Styles.Add("SmallFont")
            NotesFont.Font = Label4.Font
            NotesFont.ForeColor = Label4.ForeColor

            TitleFont = Nothing
            TitleFont = .Styles.Add("bigFont")
            TitleFont.Font = Label1.Font
            TitleFont.ForeColor = Label1.ForeColor


            ToFont = Nothing
            ToFont = .Styles.Add("CLeft")
            ToFont.TextAlign = TextAlignEnum.LeftCenter


            FrFont = Nothing
            FrFont = .Styles.Add("CCenter")
            FrFont.TextAlign = TextAlignEnum.CenterCenter


            bosStyle = Nothing
            bosStyle = .Styles.Add("CRight")
            bosStyle.TextAlign = TextAlignEnum.RightCenter


            RoseStyle = Nothing
            RoseStyle = .Styles.Add("Yellow")
            RoseStyle.BackColor = Color.LightYellow

            GreenStyle = Nothing
            GreenStyle = .Styles.Add("Cyan")
            GreenStyle.BackColor = Color.LightCyan

            TitleFont1 = Nothing
            TitleFont1 = .Styles.Add("White")
            TitleFont1.BackColor = Color.White

            BlueStyle = Nothing
            BlueStyle = .Styles.Add("Blue")
            BlueStyle.BackColor = Color.MediumPurple

            SihStyle = Nothing
            SihStyle = .Styles.Add("Green")
            SihStyle.BackColor = Color.LightGreen

            PinkStyle = Nothing
            PinkStyle = .Styles.Add("Rose")
            PinkStyle.BackColor = Color.LightPink

            GrayStyle = Nothing
            GrayStyle = .Styles.Add("Gray")
            GrayStyle.BackColor = Color.LightGray

            OrgStyle = Nothing
            OrgStyle = .Styles.Add("Orange")
            OrgStyle.BackColor = Color.Red

            ' Row 0 is skipped as the header. Bank headers (-1) turn pink, bank totals (998) gray,
            ' the grand total (999) light cyan, subtotals (2) light yellow and entry-point headers
            ' (0) light green. Detail rows (1) keep the default style. Each colour is applied cell
            ' by cell across every column.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno") & "") = 5 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, PinkStyle)
                    Next

                ElseIf Val(.Item(I, "Sno") & "") = -1 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, PinkStyle)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 998 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, GrayStyle)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 999 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, GreenStyle)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 2 Or Val(.Item(I, "Sno") & "") = 12 Or Val(.Item(I, "Sno") & "") = 22 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, RoseStyle)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 0 Or Val(.Item(I, "Sno") & "") = 10 Or Val(.Item(I, "Sno") & "") = 20 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, SihStyle)
                    Next
                End If
            Next

            .Focus()
        End With
    End Sub

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Ctrl+P prints the current grid. The title is rebuilt from the branch lists at print
        ' time, so changing the checks after View changes the title but not the data.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim PrintDoc As System.Drawing.Printing.PrintDocument
            Dim head As String
            Dim Titles As String = ""
            '-------------Branch
            Dim Branhs As String = ""
            With CboBranch
                For I = 0 To .Items.Count - 1
                    If .Items(I).Checked = True Then
                        ' Branch names are taken from the part before the backtick, the opposite
                        ' side from the code that CmdView_Click reads.
                        Branhs = Branhs & Trim(Mid(.Items.Item(I).Text, 1, InStr(Trim(.Items.Item(I).Text), "`") - 1)) & ","
                    End If
                Next
            End With
            If Trim(Branhs) = "" Then
            Else
                If Trim(Branhs) = "0" Then
                Else
                    If Mid(Trim(Branhs), Len(Trim(Branhs)), 1) = "," Then
                        Branhs = Mid(RTrim(Branhs), 1, Len(RTrim(Branhs)) - 1)
                        Branhs = " Branch : " & Branhs

                    Else
                    End If
                End If
            End If
            ' The title's cash counter part comes from CboCashCounter's text. The checked items of
            ' LstCashCounter, which drive the query, are not used here.
            Branhs = Branhs & " " & Trim(CboCashCounter.Text)
            ' Example title: "CARD COLLECTION REPORT [ Branch : NORTH,SOUTH MAIN] FROM
            ' 01/Jan/2024 TO 31/Jan/2024".
            Titles = "CARD COLLECTION REPORT [" & Branhs & "] FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            head = Titles
            PrintDoc = MsfReport.PrintParameters.PrintDocument
            With PrintDoc.DefaultPageSettings
                .Landscape = False
                ' Margins are in hundredths of an inch. The listed company codes get 2 inches on
                ' every side, and all others get 0.5 left, 1 top and bottom, and 0.1 right.
                If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                    .Margins.Left = 200
                    .Margins.Top = 200
                    .Margins.Bottom = 200
                    .Margins.Right = 200
                Else
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End If

            End With
            ' The page setup dialog and the preview open before printing, and the page is scaled
            ' to fit. The footer places "Page n of m" after two tabs.
            MsfReport.PrintGrid("CARDCOLLECTIONREPORT", PrintGridFlags.ExtendLastCol Or PrintGridFlags.FitToPage Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog, head, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim xl As Object
            Dim SS As New SaveFileDialog
            Dim ChackFileName As String = ""
            SS.Filter = "(*.xls)|*.xls"
            ' Cancelling the dialog leaves the file name empty, which is reported as an invalid
            ' file and stops before saving.
            If SS.ShowDialog = Windows.Forms.DialogResult.OK Then

                ChackFileName = SS.FileName
            End If
            SS.Dispose()
            If Trim(ChackFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Fixed cells are included so the column headers go into the sheet. The saved file is
            ' then opened in a late-bound Excel instance.
            MsfReport.SaveExcel(ChackFileName, "CARDCOLLECTIONREPORT", FileFlags.IncludeFixedCells)
            ''*****To open the save Excel
            xl = StartExcel()
            If xl Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xl.Workbooks.Open(ChackFileName)
            xl.Visible = True
        ElseIf e.KeyCode = Keys.F3 Then
            With MsfReport
                Dim NewChqNo As String = ""
                ' Only a detail row passes this check. Header and total rows carry nulls in these
                ' fields, so F3 does nothing on them.
                If Trim(.Item(.Row, "BillNos") & "") <> "" And Val(.Item(.Row, "BillNo") & "") <> 0 And Trim(.Item(.Row, "YearControl") & "") <> "" And Trim(.Item(.Row, "RDate") & "") <> "" And Val(.Item(.Row, "Branch") & "") <> 0 Then
                    ' The grid's BillNo holds RecIssNo and BillNos holds the source's BillNo or
                    ' SavNo. The updates below map them back that way: RecIssNo from BillNo, and
                    ' BillNo or SavNo from BillNos.
                    NewChqNo = Trim(InputBox("Enter The Cheque/Card Number", "R.Mohan", Trim(.Item(.Row, "CardNo") & "")))
                    If Trim(NewChqNo) = "" Then
                        MsgBox("Invalid Cheque/Card Number")
                        Exit Sub
                    End If
                    ' Quotes are doubled in the new number and in the key text fields before they
                    ' are placed in SQL literals. Numeric keys pass through Val.
                    NewChqNo = Replace(NewChqNo, "'", "''")
                    Dim RowYearControl As String = Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''")
                    Dim RowBillNos As String = Replace(Trim(.Item(.Row, "BillNos") & ""), "'", "''")
                    ' Three updates run in order: collection on TranCon, SavTran on BackCon, then
                    ' SavTran on TranCon. Each runs only when the one before returned True. No
                    ' transaction spans them here, so a later failure leaves the earlier updates
                    ' applied. The grid is not reloaded, so View must be pressed again.
                    If SKCREATE("UpDate Collection Set ChqNo='" & Trim(NewChqNo) & "',Transfered='',DelReason='Edit ChqNo By " & Val(MainForm.lblUserCode.Text) & "' where RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "BillNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & RowYearControl & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and BillNo='" & RowBillNos & "' and isnull(de,'')<>'Y' ", TranCon) = True Then
                        If SKCREATE("UpDate SavTran Set ChqNo='" & Trim(NewChqNo) & "',Transfered='',DelReason='Edit ChqNo By " & Val(MainForm.lblUserCode.Text) & "' where RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "BillNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & RowYearControl & "' and RecDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and SavNo='" & RowBillNos & "' and isnull(de,'')<>'Y' ", BackCon) = True Then
                            If SKCREATE("UpDate SavTran Set ChqNo='" & Trim(NewChqNo) & "',Transfered='',DelReason='Edit ChqNo By " & Val(MainForm.lblUserCode.Text) & "' where RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and RecIssNo=" & Val(.Item(.Row, "BillNo") & "") & " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and YearControl='" & RowYearControl & "' and RecDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and SavNo='" & RowBillNos & "' and isnull(de,'')<>'Y' ", TranCon) = True Then
                                MsgBox("UpDate Success, Kindly Refresh")
                            Else
                                MsgBox("UpDate Failed, Kindly ReTry")
                                Exit Sub
                            End If
                        Else
                            MsgBox("UpDate Failed, Kindly ReTry")
                            Exit Sub
                        End If
                    Else
                        MsgBox("UpDate Failed, Kindly ReTry")
                        Exit Sub
                    End If
                End If

            End With

        End If


    End Sub
    ''' <summary>
    ''' Writes the grid to EstPrint.txt as fixed-width text with printer escape sequences, then runs
    ''' a batch file that copies the file to the Prn device. The file number 1 is opened and closed
    ''' twice, so the two FileOpen steps must not overlap.
    ''' </summary>
    Private Sub RecPrint()
        Dim i As Integer
        Dim Str(10) As String
        With MsfReport
            i = 0
            FileOpen(1, SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, Chr(27) & "!" & " " & Space(2) & "PURCHASE REPORT" & Chr(27) & "!" & Chr(2))
            PrintLine(1, "Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "  -  " & Format(DtpToDate.Value, "dd/MMM/yyyy"))
            PrintLine(1, "----------------------------------------------")
            For i = 0 To .Rows.Count - 1
                If Val(.Item(i, "Sno") & "") = 4 Then
                    PrintLine(1, "----------------------------------------------")

                End If
                ' Example: Details "GOLD" with BillNos "12" gives "GOLD/12", left-aligned in 13
                ' characters. Qty, Weight and Amounts follow right-aligned in 9, 11 and 11, for 44
                ' characters per line.
                If Trim(.Item(i, "Details") & "") <> Trim(.Item(i, "BillNos") & "") Then
                    Str(0) = LSet(Trim(.Item(i, "Details") & "") & IIf(Trim(.Item(i, "BillNos") & "") = "", "", "/" & Trim(.Item(i, "BillNos") & "")), 13)
                Else
                    Str(0) = LSet(Trim(.Item(i, "Details") & ""), 13)
                End If
                Str(1) = RSet(Trim(.Item(i, "Qty") & ""), 9)
                Str(2) = RSet(Trim(.Item(i, "Weight") & ""), 11)
                Str(3) = RSet(Trim(.Item(i, "Amounts") & ""), 11)
                PrintLine(1, Str(0) & Str(1) & Str(2) & Str(3))
                ' A dashed rule follows rows with Sno 0, 1, 4 or 5, and rows with Rno 999. Another
                ' dashed rule goes before each Sno 4 row.
                If Val(.Item(i, "Sno") & "") = 0 Or Val(.Item(i, "Sno") & "") = 1 Or Val(.Item(i, "Sno") & "") = 4 Or Val(.Item(i, "Sno") & "") = 5 Then
                    PrintLine(1, "----------------------------------------------")
                ElseIf Val(.Item(i, "Rno") & "") = 999 Then
                    PrintLine(1, "----------------------------------------------")
                End If

            Next
            PrintLine(1, "")
            PrintLine(1, "")
            ' For the listed company codes, four more escape lines and a final escape sequence are
            ' sent after the body.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & " " & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "i")
            End If
            FileClose(1)
            ' The batch file is written only when it is missing, so an existing EstimatePrint.Bat
            ' is run as it stands, whatever it contains.
            If Dir(SKCurDir & "\EstimatePrint.Bat", vbNormal) = "" Then
                FileOpen(1, SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type """ & SKCurDir & "\EstPrint.txt""" & ">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            Shell("""" & SKCurDir & "\EstimatePrint.Bat""")
        End With
    End Sub
    ''' <summary>
    ''' Late-bound on Object, so it works on any control that has a backcolor property. Pattern 1
    ''' gives aqua (used on Enter), 2 gives transparent (used when the checkbox loses focus), and
    ''' any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = System.Drawing.Color.Transparent
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()

    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Key code 13 is Enter. The Enter chain runs branch list, from date, to date, bank
        ' summary, then View.
        If e.KeyCode = 13 Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = 13 Then
            ChkBankSummary.Focus()
        End If
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = 13 Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the combo from active cash counters and preselects the first name. That
            ' name is used only in the print title.
            CboCashCounter = FillComboBoxNormal(CboCashCounter, "Select Distinct CashCounter Name from CashCounter where isnull(Active,'')<>'N' Order by Name", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
            End If

        End If

    End Sub

    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged

    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub CboCollType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCollType.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub CboCollType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCollType.KeyDown
        If e.KeyCode = 13 Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the type list and clears every check. The item order must stay the same
            ' as in Load, because CmdView_Click treats index 0 as ALL.
            With CboCollType
                .Items.Clear()
                .Clear()
                .Columns.Add("", 500, HorizontalAlignment.Left)
                .Items.Add("ALL")
                .Items.Add("CREDIT CARD")
                .Items.Add("MONEY ORDER")
                .Items.Add("CHEQUE")
                .Items.Add("ONLINE")
                .Items.Add("DD")
                .Items.Add("MOBILE DATA")
            End With

        End If
    End Sub

    Private Sub CboCollType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCollType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub ChkBankSummary_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBankSummary.Enter

        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkBankSummary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBankSummary.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkBankSummary_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBankSummary.CheckedChanged

    End Sub

    Private Sub ChkBankSummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkBankSummary.KeyDown
        If e.KeyCode = 13 Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = 13 Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the branch list with the same default-branch ordering as Load, which
            ' clears all the checks.
            CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        ' With no branch checked, No sends focus back to the list. Yes lets the user move on, but
        ' the aqua tint stays and CmdView_Click still refuses the report.
        If CboBranch.CheckedItems.Count = 0 Then
            If MsgBox("Invalid Branch Selection. Are You Allow", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.Mohan") = MsgBoxResult.No Then
                CboBranch.Focus()
            End If
        Else
            BackColorSk(sender, 0)
        End If
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub CboCollType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCollType.SelectedIndexChanged

    End Sub

    Private Sub LstCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCashCounter.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub LstCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCashCounter.KeyDown
        If e.KeyCode = 13 Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the cash counter list and drops its checks, which also drops the cash
            ' counter filter until items are checked again.
            LstCashCounter = FillListView(LstCashCounter, 550, "Select Distinct CashCounterName Name,0 Code from CashCounter where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If

    End Sub

    Private Sub LstCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstCashCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstCashCounter.SelectedIndexChanged

    End Sub

    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub
End Class
