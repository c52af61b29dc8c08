' Fills the savings pick lists of a report form from SQL Server work tables when a key is pressed
' in the savings-name list. Enter refills the savings-number list and F1 refills the name list
' itself. Each key picks one of two paths by looking up the selected schemes. If no non-deleted,
' non-fixed scheme row matches, an arrears path compares installments due with net payments;
' otherwise a path measures time since the latest receipt. Each path clears and rebuilds work
' tables named with the Node_ID suffix, then builds a final query from the checked items of the
' scheme, branch, agent, name and cell lists.
Imports System.Data.SqlClient

Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Vets the operator from CboEqual, which is pasted straight into a HAVING clause. Only the
    ''' nine T-SQL comparison operators return True. Anything else, empty text included, returns
    ''' False, and the caller shows a message and exits.
    ''' </summary>
    Private Shared Function IsComparisonOperator(ByVal Op As String) As Boolean
        Select Case Op
            Case "=", "<>", "!=", "<", ">", "<=", ">=", "!<", "!>"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Bracket-quotes a column name, which may contain dots, taken from CboFilter before it goes
    ''' into a WHERE clause. Each part between dots is trimmed and rewrapped in brackets with every
    ''' closing bracket doubled, so "dbo.Cell]No" becomes "[dbo].[Cell]]No]". An empty name yields
    ''' "[]".
    ''' </summary>
    Private Shared Function QuoteColumnName(ByVal Name As String) As String
        Dim Parts() As String = Name.Split("."c)
        For i As Integer = 0 To Parts.Length - 1
            Dim Part As String = Trim(Parts(i))
            ' A part that is already bracketed is unwrapped first, with doubled brackets undone,
            ' so quoting it again gives the same text: "[a]]b]" becomes "a]b" here and "[a]]b]"
            ' again on the next step.
            If Part.Length >= 2 AndAlso Part.StartsWith("[") AndAlso Part.EndsWith("]") Then
                Part = Part.Substring(1, Part.Length - 2).Replace("]]", "]")
            End If
            Parts(i) = "[" & Part.Replace("]", "]]") & "]"
        Next
        Return String.Join(".", Parts)
    End Function

    ''' <summary>
    ''' Enter rebuilds LstSavNo and F1 rebuilds LstSavName; other keys do nothing. CmdStr collects
    ''' WHERE fragments, each starting with " and ", so any of them can follow a base condition.
    ''' TCusCode and TAgentCode are reused for several lists in turn, so what they hold depends on
    ''' where the handler has got to.
    ''' </summary>
    Private Sub LstSavName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSavName.KeyDown
        Dim CmdStr As String
        Dim cnt As Integer
        Dim TmpVal As String = ""
        If e.KeyCode = Keys.Enter Then

            ' TCusCode first collects the scheme codes, each followed by a comma. SKSavCusCode is
            ' dropped and recreated empty on BackCon, so names picked on this run start from an
            ' empty table. The Rno identity column only numbers the rows.
            TCusCode = ""
            SKCLEAR("SKSavCusCode" & Trim(Node_ID), BackCon)
            SKCREATE("Create Table SKSavCusCode" & Trim(Node_ID) & " (Rno int identity(1,1),SCusCode Decimal(20,5))", BackCon)

            With CboScheme
                ' Row 0 is the "ALL" row, so the loop starts at 1, and a checked row 0 counts
                ' every row as selected. Rows whose first ten characters read "ALL" are skipped.
                ' The code is the number after the backtick, read with Val: for example "Monthly
                ' Plan`12" adds "12,".
                For cnt = 1 To .Items.Count - 1
                    If .Items.Item(cnt).Checked = True Or .Items.Item(0).Checked = True Then
                        If Not Trim(Mid(Trim(.Items(cnt).Text), 1, 10)) = "ALL" Then
                            TCusCode = TCusCode & Val(Trim(Mid(.Items(cnt).Text, InStr(Trim(.Items(cnt).Text), "`") + 1))) & ","
                        End If
                    End If
                Next
            End With
            ' CheckFD becomes True only when the scheme lookup below returns no row. It picks
            ' between the arrears path and the last-receipt path.
            Dim CheckFD As Boolean = False
            Dim SchMast As SqlDataReader = Nothing
            ' An empty list leaves CmdStr unset, and VB joins an unset string as empty text, so
            ' the lookup then covers every non-deleted, non-fixed scheme. A list ending in a comma
            ' loses that comma and becomes an IN filter: "3,7," gives " and Schemecode in(3,7) ".
            If Trim(TCusCode) = "" Then ''Scheme Filter
            ElseIf Trim(TCusCode) = "0" Then
            ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                CmdStr = " and Schemecode in(" & Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1) & ") "
            Else
            End If
            ' Read returns False when none of the selected schemes, or no scheme at all if none is
            ' selected, is a non-deleted, non-fixed scheme. That sends control to the arrears
            ' path. The reader is closed before MainCon runs more commands.
            SchMast = SKDATA("Select * from Scheme where isnull(de,'')<>'Y' and isnull(FixedScheme,'')<>'Y' " & CmdStr, MainCon)
            If SchMast.Read = False Then
                CheckFD = True
            End If
            SchMast.Close()
            If CheckFD = True Then
                CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.SavMaster where isnull(closed,'')<>'Y') "
                CmdStr = ""
                ' Maturity option: when chkWOMaturity is checked, an account passes only if it has
                ' no maturity date or one on or after DtpToDate, combined with the closed-status
                ' radio. When it is unchecked, only the radio applies, and RadioAll adds no
                ' condition. Each final Else gives the same result as RadioAll.
                If chkWOMaturity.Checked = True Then
                    If RadioAll.Checked = True Then
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.SavMaster where (isnull(MaturityDate,'')='' or isnull(MaturityDate,'')>='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')) "
                    ElseIf RadioClosed.Checked = True Then
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.SavMaster where isnull(closed,'')='Y' and (isnull(MaturityDate,'')='' or isnull(MaturityDate,'')>='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')) "
                    ElseIf RadioWithoutClosed.Checked = True Then
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.SavMaster where isnull(closed,'')<>'Y' and (isnull(MaturityDate,'')='' or isnull(MaturityDate,'')>='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')) "
                    Else
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.SavMaster where (isnull(MaturityDate,'')='' or isnull(MaturityDate,'')>='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')) "
                    End If
                Else
                    If RadioAll.Checked = True Then
                        CmdStr = ""
                    ElseIf RadioClosed.Checked = True Then
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.savmaster where isnull(closed,'')='Y') "
                    ElseIf RadioWithoutClosed.Checked = True Then
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.savmaster where isnull(closed,'')<>'Y') "
                    Else
                        CmdStr = ""
                    End If
                End If

                ' The SAVINGSCODE parameter must be non-zero, or the handler exits with a message.
                ' Transaction rows are then limited to that CusCode and to receipt dates up to
                ' today. SavCode keeps the value for the rest of the form.
                TmpVal = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(TmpVal) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                SavCode = Val(TmpVal)
                CmdStr = CmdStr & " AND Cuscode=" & SavCode & " "
                CmdStr = CmdStr & " AND RECDATE<='" & Now.ToString("dd/MMM/yyyy") & "' "
                ' SELECT INTO fails if the target table exists, so each work table is cleared
                ' before it is rebuilt.
                SKCLEAR("SKSavTranPD1" & Node_ID, MainCon)
                ' SKSavTranPD1 holds net payments per account from both SavTran and SavTranl:
                ' RECISS 'R' rows add and all other rows subtract. The INTO on the first SELECT
                ' creates the table from the whole UNION ALL, so an account in both tables gets
                ' two rows. Ins_Amt comes from SavMaster for SavTran rows and from the scheme's
                ' Ins_Amount for SavTranl rows.
                TmpVal = "select SUM(CASE WHEN RECISS='R' THEN AMOUNT ELSE -AMOUNT END) AMOUNT,SAVNO,(select top 1 Amount from " & TRANDB & ".dbo.SavMaster where Schemecode=D.Schemecode and SavNo=D.SavNo and isnull(de,'')<>'Y' ) Ins_Amt INTO SKSavTranPD1" & Node_ID & " from " & TRANDB & ".Dbo.SavTran D where  isnull(de,'')<>'Y' " & CmdStr & " Group by Schemecode,SavNo union all " & _
                          "select SUM(CASE WHEN RECISS='R' THEN AMOUNT ELSE -AMOUNT END) AMOUNT,SAVNO,(select top 1 Ins_Amount from Scheme where Schemecode=D.Schemecode) Ins_Amt from " & TRANDB & ".Dbo.SavTranl D where  isnull(de,'')<>'Y' " & CmdStr & " Group by SchemeCode,SavNo"
                SKCREATE(TmpVal, MainCon)
                SKCLEAR("SKSavTranPD" & Node_ID, MainCon)
                ' Arrears per open, non-deleted account equal (month boundaries from JDate to
                ' today + 1) × the installment, minus summed payments. Example: three month
                ' boundaries and an installment of 500 give 4 × 500 = 2000 due, and payments of
                ' 1500 leave 500. The left join keeps accounts that have no payment rows.
                TmpVal = "select M.SavNo,((datediff(m,M.Jdate,'" & Now.ToString("dd/MMM/yyyy") & "')+1)*max(M.Amount))-isnull(Sum(D.Amount),0) Amount,(select top 1 Amount from " & TRANDB & ".dbo.SavMaster where Schemecode=M.Schemecode and SavNo=M.SavNo and isnull(de,'')<>'Y' ) Ins_Amt into SKSavTranPD" & Node_ID & " from " & TRANDB & ".Dbo.SavMaster M Left Join SKSavTranPD1" & Node_ID & " D on isnull(D.SavNo,'')=isnull(M.SavNo,'') " & _
                          "where isnull(M.De,'')<>'Y' and isnull(M.Closed,'')<>'Y' group by M.savno,D.SavNo,M.Schemecode,M.JDate "
                SKCREATE(TmpVal, MainCon)
                ' An account with no receipts gets a null sum from the left join, counted as 0
                ' paid. This update turns any remaining null amount into 0.
                SKCREATE("Update SKSavTranPD" & Node_ID & " Set Amount= 0 where isnull(amount,0)= 0 ", MainCon)
                ' A filter column must be chosen before any list is built; if CboFilter is empty,
                ' the handler stops and focuses it.
                Dim FilterText As String = Trim(CboFilter.Text)
                If Trim(FilterText) = "" Then
                    MsgBox("Invalid Selection") : CboFilter.Focus() : Exit Sub
                End If
                ' The HAVING clause turns arrears into months by dividing by the installment,
                ' using 1 when the installment is null or 0 so the division never fails. For
                ' example, 1500 / 500 = 3 is kept for a range of 2 to 4. The clause is added only
                ' when TxtPendingMonths is above zero. SavNo1 casts the part before any "/" to
                ' decimal for numeric ordering ("125/A" gives 125.00), so that part must be
                ' numeric.
                If Trim(TCusCode) = "" Then
                    TmpVal = "select cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,SavNo Name,CusCode Code from " & TRANDB & ".Dbo.SavMaster where isnull(de,'')<>'Y' and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0, " having sum(Amount)/max(case when isnull(Ins_Amt,0)= 0 then 1 else Ins_Amt end) Between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text), "") & ") "
                ElseIf Trim(TCusCode) = "0" Then
                    TmpVal = "select cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,SavNo Name,CusCode Code from " & TRANDB & ".Dbo.SavMaster where isnull(de,'')<>'Y' and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0, " having sum(Amount)/max(case when isnull(Ins_Amt,0)= 0 then 1 else Ins_Amt end) Between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text), "") & ") "
                ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    ' When schemes were picked, their trailing comma is dropped and the list also
                    ' limits schemecode.
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    TmpVal = "select cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,SavNo Name,CusCode Code from " & TRANDB & ".Dbo.SavMaster where isnull(de,'')<>'Y' and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0, " having sum(Amount)/max(case when isnull(Ins_Amt,0)= 0 then 1 else Ins_Amt end) Between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text), "") & ")  and schemecode in(" & Trim(TCusCode) & ")  "
                Else
                    TmpVal = "select cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,SavNo Name,CusCode Code from " & TRANDB & ".Dbo.SavMaster where isnull(de,'')<>'Y' and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0, " having sum(Amount)/max(case when isnull(Ins_Amt,0)= 0 then 1 else Ins_Amt end) Between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text), "") & ") "
                End If
                ' Picked names go into SKSavCusCode on BackCon as rows, not inline, in batches of
                ' "Select a Union Select b …"; UNION also drops repeated codes. When the counter
                ' passes 1000, the pending batch is inserted and a new one starts, so the first
                ' insert holds 1000 selects and later ones hold 1001. A failed insert shows a
                ' message and stops the handler.
                TCusCode = ""
                Dim CSS As String = ""
                Dim CTT As Integer = 0
                With LstSavName
                    For cnt = 1 To .Items.Count - 1
                        If .Items.Item(cnt).Checked = True Or .Items.Item(0).Checked = True Then
                            If Not Trim(Mid(Trim(.Items(cnt).Text), 1, 10)) = "ALL" Then
                                CTT = CTT + 1
                                ' TCusCode keeps only the latest code and a comma. It just marks
                                ' that at least one name was picked, which switches on the filter
                                ' below; the codes themselves go to the table.
                                TCusCode = Val(Trim(Mid(.Items(cnt).Text, InStr(Trim(.Items(cnt).Text), "`") + 1))) & ","
                                If CTT > 1000 Then
                                    If SKCREATE("Insert into SKSavCusCode" & Trim(Node_ID) & " " & CSS, BackCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe") : Exit Sub
                                    End If
                                    CTT = 0
                                    CSS = ""
                                End If
                                If Not Trim(CSS) = "" Then
                                    CSS = CSS & " Union "
                                End If
                                CSS = CSS & " Select " & Val(Trim(Mid(.Items(cnt).Text, InStr(Trim(.Items(cnt).Text), "`") + 1)))
                            End If
                        End If
                    Next
                End With
                ' Inserts the last batch, which may be partial.
                If Not Trim(CSS) = "" Then
                    If SKCREATE("Insert into SKSavCusCode" & Trim(Node_ID) & " " & CSS, BackCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe") : Exit Sub
                    End If
                End If
                ' When any name was picked, the list is limited to customer codes in SKSavCusCode.
                ' That table is reached through BACKDB by a three-part name because it was filled
                ' on BackCon while this query runs on another connection.
                If Trim(TCusCode) = "" Then
                    TmpVal = TmpVal & " order by savno1"
                ElseIf Trim(TCusCode) = "0" Then
                    TmpVal = TmpVal & " order by savno1"
                ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    TmpVal = TmpVal & " and cuscode in(select SCusCode from " & BACKDB & ".Dbo.SKSavCusCode" & Trim(Node_ID) & ") order by savno1"
                Else
                    TmpVal = TmpVal & " order by savno1"
                End If
                ' The result replaces LstSavNo. Its caption begins with "ALL", the kind of row the
                ' selection loops skip.
                LstSavNo = FillListView(LstSavNo, 550, TmpVal, MainCon, "ALL                 SAVINGS NO")
                LstSavNo.Focus()
            Else
                ' The last-receipt path works on TranCon. CmdStr is rebuilt from the maturity and
                ' closed-status options, the same way as on the arrears path.
                SKCLEAR("SKSavTranPD" & Node_ID, TranCon)
                If chkWOMaturity.Checked = True Then
                    If RadioAll.Checked = True Then
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.SavMaster where (isnull(MaturityDate,'')='' or isnull(MaturityDate,'')>='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')) "
                    ElseIf RadioClosed.Checked = True Then
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.SavMaster where isnull(closed,'')='Y' and (isnull(MaturityDate,'')='' or isnull(MaturityDate,'')>='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')) "
                    ElseIf RadioWithoutClosed.Checked = True Then
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.SavMaster where isnull(closed,'')<>'Y' and (isnull(MaturityDate,'')='' or isnull(MaturityDate,'')>='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')) "
                    Else
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.SavMaster where (isnull(MaturityDate,'')='' or isnull(MaturityDate,'')>='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')) "
                    End If
                Else
                    If RadioAll.Checked = True Then
                        CmdStr = ""
                    ElseIf RadioClosed.Checked = True Then
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.savmaster where isnull(closed,'')='Y') "
                    ElseIf RadioWithoutClosed.Checked = True Then
                        CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.savmaster where isnull(closed,'')<>'Y') "
                    Else
                        CmdStr = ""
                    End If
                End If
                TAgentCode = ""
                ' Branch filter: it uses the same selection rules as the scheme list, including a
                ' checked row 0 selecting all, and adds a branch IN condition on SavMaster.
                With CboBranch
                    For cnt = 1 To .Items.Count - 1
                        If .Items.Item(cnt).Checked = True Or .Items.Item(0).Checked = True Then
                            If Not Trim(Mid(Trim(.Items(cnt).Text), 1, 10)) = "ALL" Then
                                TAgentCode = TAgentCode & Val(Trim(Mid(.Items(cnt).Text, InStr(Trim(.Items(cnt).Text), "`") + 1))) & ","
                            End If
                        End If
                    Next
                End With
                If Trim(TAgentCode) = "" Then
                ElseIf Trim(TAgentCode) = "0" Then
                ElseIf Mid(Trim(TAgentCode), Len(Trim(TAgentCode)), 1) = "," Then
                    TAgentCode = Mid(RTrim(TAgentCode), 1, Len(RTrim(TAgentCode)) - 1)
                    CmdStr = CmdStr & " and savno in(Select SavNo from " & TRANDB & ".dbo.savmaster where branch in(" & Trim(TAgentCode) & ") ) "
                Else
                End If
                TAgentCode = ""
                ' Agent filter: only rows checked one by one, from index 1, count here; a checked
                ' row 0 does not select all. A null AgentCode compares as 0.
                With LstAgent
                    For cnt = 1 To .Items.Count - 1
                        If .Items.Item(cnt).Checked = True Then
                            If Not Trim(Mid(Trim(.Items(cnt).Text), 1, 10)) = "ALL" Then
                                TAgentCode = TAgentCode & Val(Trim(Mid(.Items(cnt).Text, InStr(Trim(.Items(cnt).Text), "`") + 1))) & ","
                            End If
                        End If
                    Next
                End With
                If Trim(TAgentCode) = "" Then
                ElseIf Trim(TAgentCode) = "0" Then
                ElseIf Mid(Trim(TAgentCode), Len(Trim(TAgentCode)), 1) = "," Then
                    TAgentCode = Mid(RTrim(TAgentCode), 1, Len(RTrim(TAgentCode)) - 1)
                    CmdStr = CmdStr & " and savno in(Select SavNo from " & TRANDB & ".dbo.savmaster where isnull(AgentCode,0) in(" & Trim(TAgentCode) & ")) "
                Else
                End If
                ' When TxtBetweenDates has a count, SKSavTranBD stores, per account and per table,
                ' how many SavCode entries fall between DtpFrDate and DtpToDate after the filters
                ' so far. An account is kept when the summed count meets the chosen operator: ">="
                ' with 3 keeps accounts with at least three such entries.
                If Not Trim(TxtBetweenDates.Text) = "" Then
                    TmpVal = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                    If Val(TmpVal) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                    SavCode = Val(TmpVal)
                    SKCLEAR("SKSavTranBD" & Node_ID, TranCon) ''Bet Trans
                    TmpVal = "select SAVNO,count(*) Cnt into SKSavTranBD" & Node_ID & " from " & TRANDB & ".dbo.savtran WHERE ISNULL(de,'')<>'Y' and CusCode=" & Val(SavCode) & CmdStr & "  and RecDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' GROUP BY SAVNO " & _
                              "union all " & _
                              "select SAVNO,count(*) cnt from " & TRANDB & ".dbo.savtranl WHERE ISNULL(de,'')<>'Y'  and CusCode=" & Val(SavCode) & CmdStr & " and RecDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' GROUP BY SAVNO "
                    SKCREATE(TmpVal, TranCon)
                    ' The operator is checked only after SKSavTranBD is built, and before it is
                    ' pasted into CmdStr.
                    If Not IsComparisonOperator(Trim(CboEqual.Text)) Then MsgBox("Invalid Selection") : CboEqual.Focus() : Exit Sub
                    CmdStr = CmdStr & " and SavNo in(select distinct SavNo from SKSavTranBD" & Node_ID & " group by SavNo having isnull(sum(isnull(Cnt,0)),0) " & Trim(CboEqual.Text) & Val(TxtBetweenDates.Text) & " ) "
                End If
                ' SKSavTranPD holds the latest RecDate per account from both transaction tables.
                ' UNION can still leave one row per table for an account, which the GROUP BY with
                ' Max below merges.
                TmpVal = "select Max(RecDate) RecDate,SAVNO into SKSavTranPD" & Node_ID & " from " & TRANDB & ".dbo.savtran WHERE ISNULL(de,'')<>'Y' " & CmdStr & " GROUP BY SAVNO " & _
                         "union " & _
                         "select Max(RecDate) as RecDate,SAVNO from " & TRANDB & ".dbo.savtranl WHERE ISNULL(de,'')<>'Y' " & CmdStr & " GROUP BY SAVNO"
                SKCREATE(TmpVal, TranCon)
                If Trim(TCusCode) = "" Then
                    ' Months since the last receipt are the whole days divided by 30, so 75 days
                    ' gives 2. The month range and the open-account condition are added only when
                    ' either month box is above zero; in both cases the IIf supplies the closing
                    ' parenthesis. SavMaster has no database prefix here, so it resolves in
                    ' TranCon's database.
                    TmpVal = "select cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,SavNo Name,CusCode Code from SavMaster where isnull(de,'')<>'Y' and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0 Or Val(TxtPendTo.Text) > 0, " having isnull(floor(datediff(day,Max(recdate),'" & Format(Now, "dd/MMM/yyyy") & "')/30),0) between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text) & ")  and isnull(closed,'')<>'Y'", ")")
                ElseIf Trim(TCusCode) = "0" Then
                    TmpVal = "select cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,SavNo Name,CusCode Code from SavMaster where isnull(de,'')<>'Y' and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0 Or Val(TxtPendTo.Text) > 0, " having isnull(floor(datediff(day,Max(recdate),'" & Format(Now, "dd/MMM/yyyy") & "')/30),0) between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text) & ")  and isnull(closed,'')<>'Y'", ")")
                ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    ' When schemes were picked, the scheme IN condition follows the subquery, with
                    ' the trailing comma already cut off.
                    TmpVal = "select cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,SavNo Name,CusCode Code from SavMaster where isnull(de,'')<>'Y' and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0 Or Val(TxtPendTo.Text) > 0, " having isnull(floor(datediff(day,Max(recdate),'" & Format(Now, "dd/MMM/yyyy") & "')/30),0) between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text) & ")  and isnull(closed,'')<>'Y'", ")") & " and schemecode in(" & Trim(TCusCode) & ")  "
                Else
                    TmpVal = "select cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,SavNo Name,CusCode Code from SavMaster where isnull(de,'')<>'Y' and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0 Or Val(TxtPendTo.Text) > 0, " having isnull(floor(datediff(day,Max(recdate),'" & Format(Now, "dd/MMM/yyyy") & "')/30),0) between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text) & ")  and isnull(closed,'')<>'Y'", ")")
                End If
                ' Same batching of picked names into SKSavCusCode as on the arrears path, with the
                ' same 1000-select flush.
                TCusCode = ""
                Dim CSS As String = ""
                Dim CTT As Integer = 0
                With LstSavName
                    For cnt = 1 To .Items.Count - 1
                        If .Items.Item(cnt).Checked = True Or .Items.Item(0).Checked = True Then
                            If Not Trim(Mid(Trim(.Items(cnt).Text), 1, 10)) = "ALL" Then
                                CTT = CTT + 1
                                TCusCode = Val(Trim(Mid(.Items(cnt).Text, InStr(Trim(.Items(cnt).Text), "`") + 1))) & ","
                                If CTT > 1000 Then
                                    If SKCREATE("Insert into SKSavCusCode" & Trim(Node_ID) & " " & CSS, BackCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe") : Exit Sub
                                    End If
                                    CTT = 0
                                    CSS = ""
                                End If
                                If Not Trim(CSS) = "" Then
                                    CSS = CSS & " Union "
                                End If
                                CSS = CSS & " Select " & Val(Trim(Mid(.Items(cnt).Text, InStr(Trim(.Items(cnt).Text), "`") + 1)))
                            End If
                        End If
                    Next
                End With
                If Not Trim(CSS) = "" Then
                    If SKCREATE("Insert into SKSavCusCode" & Trim(Node_ID) & " " & CSS, BackCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe") : Exit Sub
                    End If
                End If
                If Trim(TCusCode) = "" Then
                    TmpVal = TmpVal & " order by savno1"
                ElseIf Trim(TCusCode) = "0" Then
                    TmpVal = TmpVal & " order by savno1"
                ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    ' Limits the list to the picked customer codes held in the BACKDB table, then
                    ' orders by the numeric savings number.
                    TmpVal = TmpVal & " and cuscode in(select SCusCode from " & BACKDB & ".Dbo.SKSavCusCode" & Trim(Node_ID) & ") order by savno1"
                Else
                    TmpVal = TmpVal & " order by savno1"
                End If
                ' Fills LstSavNo from TranCon, where this path's work tables live.
                LstSavNo = FillListView(LstSavNo, 550, TmpVal, TranCon, "ALL                 SAVINGS NO")
                LstSavNo.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 repeats the scheme lookup that picks the path, then builds a customer-name list
            ' instead of savings numbers.
            TCusCode = ""
            TCusCode = ""
            With CboScheme
                For cnt = 1 To .Items.Count - 1
                    If .Items.Item(cnt).Checked = True Or .Items.Item(0).Checked = True Then
                        If Not Trim(Mid(Trim(.Items(cnt).Text), 1, 10)) = "ALL" Then
                            TCusCode = TCusCode & Val(Trim(Mid(.Items(cnt).Text, InStr(Trim(.Items(cnt).Text), "`") + 1))) & ","
                        End If
                    End If
                Next
            End With
            Dim CheckFD As Boolean = False
            Dim SchMast As SqlDataReader = Nothing
            If Trim(TCusCode) = "" Then ''Scheme Filter
            ElseIf Trim(TCusCode) = "0" Then
            ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                CmdStr = " and Schemecode in(" & Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1) & ") "
            Else
            End If
            SchMast = SKDATA("Select * from Scheme where isnull(de,'')<>'Y' and isnull(FixedScheme,'')<>'Y' " & CmdStr, MainCon)
            If SchMast.Read = False Then
                CheckFD = True
            End If
            SchMast.Close()
            If CheckFD = True Then
                CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.SavMaster where isnull(closed,'')<>'Y') "
                CmdStr = ""

                ' CmdStr is empty at this point, so the arrears tables are limited only by SavCode
                ' and today's date, with no maturity or closed-status filter.
                TmpVal = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(TmpVal) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                SavCode = Val(TmpVal)
                CmdStr = CmdStr & " AND Cuscode=" & SavCode & " "
                CmdStr = CmdStr & " AND RECDATE<='" & Now.ToString("dd/MMM/yyyy") & "' "
                SKCLEAR("SKSavTranPD1" & Node_ID, MainCon)
                TmpVal = "select SUM(CASE WHEN RECISS='R' THEN AMOUNT ELSE -AMOUNT END) AMOUNT,SAVNO,(select top 1 Amount from " & TRANDB & ".dbo.SavMaster where Schemecode=D.Schemecode and SavNo=D.SavNo and isnull(de,'')<>'Y' ) Ins_Amt INTO SKSavTranPD1" & Node_ID & " from " & TRANDB & ".Dbo.SavTran D where  isnull(de,'')<>'Y' " & CmdStr & " Group by Schemecode,SavNo union all " & _
                          "select SUM(CASE WHEN RECISS='R' THEN AMOUNT ELSE -AMOUNT END) AMOUNT,SAVNO,(select top 1 Ins_Amount from Scheme where Schemecode=D.Schemecode) Ins_Amt from " & TRANDB & ".Dbo.SavTranl D where  isnull(de,'')<>'Y' " & CmdStr & " Group by SchemeCode,SavNo"
                ' Builds the same net-payment and arrears tables as the Enter arrears path, on
                ' MainCon.
                SKCREATE(TmpVal, MainCon)
                SKCLEAR("SKSavTranPD" & Node_ID, MainCon)
                TmpVal = "select M.SavNo,((datediff(m,M.Jdate,'" & Now.ToString("dd/MMM/yyyy") & "')+1)*max(M.Amount))-isnull(Sum(D.Amount),0) Amount,(select top 1 Amount from " & TRANDB & ".dbo.SavMaster where Schemecode=M.Schemecode and SavNo=M.SavNo and isnull(de,'')<>'Y' ) Ins_Amt into SKSavTranPD" & Node_ID & " from " & TRANDB & ".Dbo.SavMaster M Left Join SKSavTranPD1" & Node_ID & " D on isnull(D.SavNo,'')=isnull(M.SavNo,'') " & _
                          "where isnull(M.De,'')<>'Y' and isnull(M.Closed,'')<>'Y' group by M.savno,D.SavNo,M.Schemecode,M.JDate "
                SKCREATE(TmpVal, MainCon)
                SKCREATE("Update SKSavTranPD" & Node_ID & " Set Amount= 0 where isnull(amount,0)= 0 ", MainCon)
                Dim FilterText As String = Trim(CboFilter.Text)
                If Trim(FilterText) = "" Then
                    MsgBox("Invalid Selection") : CboFilter.Focus() : Exit Sub
                End If
                If Trim(TCusCode) = "" Then
                    ' Lists customers who own at least one qualifying account. The inner SavMaster
                    ' subquery is left open so the cell filter can be added inside it.
                    TmpVal = "select CusName Name,CusCode Code from Customer where cuscode in(select distinct cuscode from " & TRANDB & ".Dbo.SavMaster where isnull(de,'')<>'Y' and savno in(select savno from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0, " having sum(Amount)/max(case when isnull(Ins_Amt,0)= 0 then 1 else Ins_Amt end) Between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text), "") & ") "
                ElseIf Trim(TCusCode) = "0" Then
                    TmpVal = "select CusName Name,CusCode Code from Customer where cuscode in(select distinct cuscode from " & TRANDB & ".Dbo.SavMaster where isnull(de,'')<>'Y' and savno in(select savno from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0, " having sum(Amount)/max(case when isnull(Ins_Amt,0)= 0 then 1 else Ins_Amt end) Between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text), "") & ") "
                ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    TmpVal = "select CusName Name,CusCode Code from Customer where cuscode in(select distinct cuscode from " & TRANDB & ".Dbo.SavMaster where isnull(de,'')<>'Y' and savno in(select savno from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0, " having sum(Amount)/max(case when isnull(Ins_Amt,0)= 0 then 1 else Ins_Amt end) Between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text), "") & ") and schemecode in(" & Trim(TCusCode) & ")"
                Else
                    TmpVal = "select CusName Name,CusCode Code from Customer where cuscode in(select distinct cuscode from " & TRANDB & ".Dbo.SavMaster where isnull(de,'')<>'Y' and savno in(select savno from SKSavTranPD" & Node_ID & " group by savno " & IIf(Val(TxtPendingMonths.Text) > 0, " having sum(Amount)/max(case when isnull(Ins_Amt,0)= 0 then 1 else Ins_Amt end) Between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text), "") & ") "
                End If
                TCusCode = ""
                ' Cell filter: every checked row, index 0 included, adds the text before its
                ' backtick as a quoted literal with single quotes doubled, so "North'End`5" gives
                ' "'North''End',". Every checked row must contain a backtick, because Mid rejects
                ' the negative length that InStr's 0 would give.
                With LstCell
                    For cnt = 0 To .Items.Count - 1
                        If .Items.Item(cnt).Checked = True Then
                            If Not Trim(Mid(Trim(.Items(cnt).Text), 1, 10)) = "ALL" Then
                                TCusCode = TCusCode & "'" & Replace(Trim(Mid(.Items(cnt).Text, 1, InStr(Trim(.Items(cnt).Text), "`") - 1)), "'", "''") & "',"
                            End If
                        End If
                    Next
                End With
                If Trim(TCusCode) = "" Then
                    TmpVal = TmpVal & " "
                ElseIf Trim(TCusCode) = "0" Then
                    TmpVal = TmpVal & " "
                ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    ' CboFilter names the SavMaster column that is matched against the literals,
                    ' quoted by QuoteColumnName. The condition sits inside the open SavMaster
                    ' subquery, which the ")" added next closes.
                    TmpVal = TmpVal & " and " & QuoteColumnName(Trim(CboFilter.Text)) & " in(" & Trim(TCusCode) & ") "
                Else
                    TmpVal = TmpVal & " "
                End If
                ' Closes the customer-code subquery and sorts by the Name alias.
                TmpVal = TmpVal & ") Order By Name"
            Else
                ' Last-receipt path for names, on MainCon. It uses the closed-status radio, the
                ' agent filter and the optional transaction count, with no maturity or branch
                ' filter.
                SKCLEAR("SKSavTranPD" & Node_ID, MainCon)
                If RadioAll.Checked = True Then
                    CmdStr = ""
                ElseIf RadioClosed.Checked = True Then
                    CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.savmaster where isnull(closed,'')='Y') "
                ElseIf RadioWithoutClosed.Checked = True Then
                    CmdStr = " and savno in(Select SavNo from " & TRANDB & ".dbo.savmaster where isnull(closed,'')<>'Y') "
                Else
                    CmdStr = ""
                End If
                TAgentCode = ""
                With LstAgent
                    ' Here the agent loop starts at index 0, so row 0 is also read as an item,
                    ' apart from rows whose text starts with "ALL".
                    For cnt = 0 To .Items.Count - 1
                        If .Items.Item(cnt).Checked = True Then
                            If Not Trim(Mid(Trim(.Items(cnt).Text), 1, 10)) = "ALL" Then
                                TAgentCode = TAgentCode & Val(Trim(Mid(.Items(cnt).Text, InStr(Trim(.Items(cnt).Text), "`") + 1))) & ","
                            End If
                        End If
                    Next
                End With
                If Trim(TAgentCode) = "" Then
                ElseIf Trim(TAgentCode) = "0" Then
                ElseIf Mid(Trim(TAgentCode), Len(Trim(TAgentCode)), 1) = "," Then
                    TAgentCode = Mid(RTrim(TAgentCode), 1, Len(RTrim(TAgentCode)) - 1)
                    CmdStr = CmdStr & " and savno in(Select SavNo from " & TRANDB & ".dbo.savmaster where isnull(AgentCode,0) in(" & Trim(TAgentCode) & ")) "
                Else
                End If
                ' Same transaction-count filter as on the Enter path, with the work table built on
                ' MainCon.
                If Not Trim(TxtBetweenDates.Text) = "" Then
                    TmpVal = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                    If Val(TmpVal) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                    SavCode = Val(TmpVal)
                    SKCLEAR("SKSavTranBD" & Node_ID, MainCon) ''Bet Trans
                    TmpVal = "select SAVNO,count(*) Cnt into SKSavTranBD" & Node_ID & " from " & TRANDB & ".dbo.savtran WHERE ISNULL(de,'')<>'Y' and CusCode=" & Val(SavCode) & CmdStr & "  and RecDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' GROUP BY SAVNO " & _
                              "union all " & _
                              "select SAVNO,count(*) cnt from " & TRANDB & ".dbo.savtranl WHERE ISNULL(de,'')<>'Y'  and CusCode=" & Val(SavCode) & CmdStr & " and RecDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' GROUP BY SAVNO "
                    SKCREATE(TmpVal, MainCon)
                    If Not IsComparisonOperator(Trim(CboEqual.Text)) Then MsgBox("Invalid Selection") : CboEqual.Focus() : Exit Sub
                    CmdStr = CmdStr & " and SavNo in(select distinct SavNo from SKSavTranBD" & Node_ID & " group by SavNo having isnull(sum(isnull(Cnt,0)),0) " & Trim(CboEqual.Text) & Val(TxtBetweenDates.Text) & " ) "
                End If
                TmpVal = "select Max(RecDate) RecDate,SAVNO into SKSavTranPD" & Node_ID & " from " & TRANDB & ".dbo.savtran WHERE ISNULL(de,'')<>'Y' " & CmdStr & " GROUP BY SAVNO " & _
                         "union " & _
                         "select Max(RecDate) as RecDate,SAVNO from " & TRANDB & ".dbo.savtranl WHERE ISNULL(de,'')<>'Y' " & CmdStr & " GROUP BY SAVNO"
                ' Builds the latest-receipt table on MainCon, which the customer query below
                ' reads.
                SKCREATE(TmpVal, MainCon)
                If Trim(TCusCode) = "" Then
                    ' Same month range as on the savings-number list, returning customers instead.
                    ' The subquery stays open for the cell filter and scheme condition.
                    TmpVal = "select CusName Name,CusCode Code from Customer where cuscode in(select distinct cuscode from " & TRANDB & ".dbo.savmaster where isnull(de,'')<>'Y' and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno  " & IIf(Val(TxtPendingMonths.Text) > 0 Or Val(TxtPendTo.Text) > 0, " having isnull(floor(datediff(day,Max(recdate),'" & Format(Now, "dd/MMM/yyyy") & "')/30),0) between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text) & ")  and isnull(closed,'')<>'Y'", ")")
                ElseIf Trim(TCusCode) = "0" Then
                    TmpVal = "select CusName Name,CusCode Code from Customer where cuscode in(select distinct cuscode from " & TRANDB & ".dbo.savmaster where isnull(de,'')<>'Y' and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno  " & IIf(Val(TxtPendingMonths.Text) > 0 Or Val(TxtPendTo.Text) > 0, " having isnull(floor(datediff(day,Max(recdate),'" & Format(Now, "dd/MMM/yyyy") & "')/30),0) between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text) & ")  and isnull(closed,'')<>'Y'", ")")
                ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    ' When schemes were picked, the scheme IN condition goes inside the open
                    ' SavMaster subquery.
                    TmpVal = "select CusName Name,CusCode Code from Customer where cuscode in(select distinct cuscode from " & TRANDB & ".dbo.savmaster where isnull(de,'')<>'Y'  and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno  " & IIf(Val(TxtPendingMonths.Text) > 0 Or Val(TxtPendTo.Text) > 0, " having isnull(floor(datediff(day,Max(recdate),'" & Format(Now, "dd/MMM/yyyy") & "')/30),0) between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text) & ")  and isnull(closed,'')<>'Y'", ")") & " and schemecode in(" & Trim(TCusCode) & ")  "
                Else
                    TmpVal = "select CusName Name,CusCode Code from Customer where cuscode in(select distinct cuscode from " & TRANDB & ".dbo.savmaster where isnull(de,'')<>'Y' and savno in(select SavNo from SKSavTranPD" & Node_ID & " group by savno  " & IIf(Val(TxtPendingMonths.Text) > 0 Or Val(TxtPendTo.Text) > 0, " having isnull(floor(datediff(day,Max(recdate),'" & Format(Now, "dd/MMM/yyyy") & "')/30),0) between " & Val(TxtPendingMonths.Text) & " and " & Val(TxtPendTo.Text) & ")  and isnull(closed,'')<>'Y'", ")")
                End If
                TCusCode = ""
                With LstCell
                    For cnt = 0 To .Items.Count - 1
                        If .Items.Item(cnt).Checked = True Then
                            If Not Trim(Mid(Trim(.Items(cnt).Text), 1, 10)) = "ALL" Then
                                TCusCode = TCusCode & "'" & Replace(Trim(Mid(.Items(cnt).Text, 1, InStr(Trim(.Items(cnt).Text), "`") - 1)), "'", "''") & "',"
                            End If
                        End If
                    Next
                End With
                ' Same cell filter as on the arrears path: with a column chosen and cells checked,
                ' the quoted literals are matched inside the subquery.
                If Trim(TCusCode) = "" Then
                    TmpVal = TmpVal & " "
                ElseIf Trim(TCusCode) = "0" Then
                    TmpVal = TmpVal & " "
                ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    TmpVal = TmpVal & " and " & QuoteColumnName(Trim(CboFilter.Text)) & " in(" & Trim(TCusCode) & ") "
                Else
                    TmpVal = TmpVal & " "
                End If
                ' Closes the subquery and sorts by CusName.
                TmpVal = TmpVal & ") Order By CusName"
            End If
            ' Both F1 paths end here, replacing LstSavName with the customer list from MainCon.
            ' Any earlier Exit Sub leaves the list as it was.
            LstSavName = FillListView(LstSavName, 550, TmpVal, MainCon, "ALL            SAVINGS CUSTOMER NAME")
            LstSavName.Focus()
        End If
    End Sub
End Class
