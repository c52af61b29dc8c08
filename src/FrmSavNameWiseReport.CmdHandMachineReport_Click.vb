' Builds a date-grouped ledger of savings transactions that carry machine details and shows it in
' the LstAll list view. The handler turns the checked items of the scheme, branch, name and number
' lists into SQL IN filters. It copies the matching rows from SavTran and SavTranl into a per-node
' work table. It then reads one opening-balance row per customer, followed by the transactions in
' the chosen date range. While reading, it writes a date header before each new date, a yellow
' Closing row after each date's entries and a cyan grand total at the end, using the form-level R
' as the index of the row being filled.
Imports System.Data.SqlClient
Partial Public Class FrmSavNameWiseReport
    Inherits Form

    ''' <summary>
    ''' Relies on HeadOffice, MAINDB, Node_ID and TranCon being set before the click; Node_ID
    ''' suffixes the work table name so each node builds its own copy.
    ''' </summary>
    Private Sub CmdHandMachineReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHandMachineReport.Click
        Dim DReader As SqlDataReader = Nothing
        Dim J As Integer
        Dim ClosingBalAmt As Double
        Dim ClosingBalWt As Double
        Dim OpenAmtW7s As Double
        Dim OpenWtW7s As Double
        Dim GClosingBalGAmt As Double
        Dim GClosingBalGWt As Double
        Dim GOpenAmt As Double
        Dim GOpenWt As Double
        Dim QryStr As String = ""
        Dim QryStrl As String
        Dim PrevRecDate As String
        Dim HalfAmt As Boolean
        Dim cntA As Integer
        ' Only non-head-office users must pick a branch; at head office an empty branch list adds
        ' no branch filter, so every branch is reported.
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If

        QryStr = ""
        QryStrl = ""
        ' The SAVINGSCODE parameter is a customer code that is later excluded with a cuscode
        ' filter; a zero or non-numeric value stops the report before any query runs.
        QryStr = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(QryStr) = 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        End If
        SavCode = Val(QryStr)
        TCusCode = ""
        ' Each checked item keeps its numeric code after a backtick, so "Gold`12" adds "12,".
        ' Items starting with ALL are skipped, leaving TCusCode empty when only ALL is ticked.
        With CboScheme
            For cntA = 0 To .Items.Count - 1
                If .Items(cntA).Checked Then
                    If Trim(Mid(Trim(.Items(cntA).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(cntA).Text, InStr(Trim(.Items(cntA).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With

        QryStr = ""
        ' With no scheme code collected, both queries take every scheme.
        If Trim(TCusCode) = "" Then
            ' The INTO sits on the first half of the union run later, so the work table is created
            ' from the SavTran rows and the SavTranl rows together. QryStrl is the same select
            ' without INTO. Both halves drop rows flagged de='Y' and rows with empty
            ' MachineDetails.
            QryStr = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNR" & _
            Node_ID & " from savtran S where isnull(de,'')<>'Y' and isnull(MachineDetails,'')<>'' "
            QryStrl = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from savtranl S where isnull(de,'')<>'Y' and isnull(MachineDetails,'')<>'' "

        Else
            If Trim(TCusCode) = "0" Then
                QryStr = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNR" & _
                Node_ID & " from SavTran S where isnull(de,'')<>'Y' and isnull(MachineDetails,'')<>'' "
                QryStrl = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from SavTranl S where isnull(de,'')<>'Y' and isnull(MachineDetails,'')<>'' "
            Else
                ' The trailing comma left by the loop is cut off before the list goes into IN(),
                ' so "12,15," becomes "12,15".
                If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    QryStr = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNR" & _
                    Node_ID & " from SavTran S where isnull(de,'')<>'Y'  and isnull(MachineDetails,'')<>'' and schemecode in(" & Trim(TCusCode) & ")"
                    QryStrl = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from SavTranl S where isnull(de,'')<>'Y'  and isnull(MachineDetails,'')<>'' and schemecode in(" & Trim(TCusCode) & ")"
                Else
                    QryStr = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNR" & _
                    Node_ID & " from SavTran S where isnull(de,'')<>'Y' and isnull(MachineDetails,'')<>'' "
                    QryStrl = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from SavTranl S where isnull(de,'')<>'Y' and isnull(MachineDetails,'')<>'' "
                End If
            End If
        End If
        ' TCusCode is reused as scratch for each list in turn and must be emptied before every
        ' loop.
        TCusCode = ""
        With CboBranch
            For cntA = 0 To .Items.Count - 1
                If .Items(cntA).Checked Then
                    If Trim(Mid(Trim(.Items(cntA).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(cntA).Text, InStr(Trim(.Items(cntA).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With

        If Trim(TCusCode) = "" Then
        Else
            If Trim(TCusCode) = "0" Then
            Else

                If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    ' Each filter is appended to both QryStr and QryStrl so the two halves of the
                    ' union select the same rows.
                    QryStr = QryStr & " and branch" & " in(" & TCusCode & ")"
                    QryStrl = QryStrl & " and branch" & " in(" & TCusCode & ")"
                Else
                End If
            End If
        End If
        TCusCode = ""
        With LstSavName
            For cntA = 0 To .Items.Count - 1
                If .Items(cntA).Checked Then
                    If Trim(Mid(Trim(.Items(cntA).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(cntA).Text, InStr(Trim(.Items(cntA).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With

        If Trim(TCusCode) = "" Then
        Else
            If Trim(TCusCode) = "0" Then
            Else

                If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    ' Checked names filter on TCusCode using the number after the backtick.
                    QryStr = QryStr & " and TCusCode in(" & Trim(TCusCode) & ") "
                    QryStrl = QryStrl & " and TCusCode in(" & Trim(TCusCode) & ") "
                Else
                End If
            End If
        End If
        TCusCode = ""
        With LstSavNo
            For cntA = 0 To .Items.Count - 1
                If .Items(cntA).Checked Then
                    If Trim(Mid(Trim(.Items(cntA).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(cntA).Text, InStr(Trim(.Items(cntA).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With

        If Trim(TCusCode) = "" Then
        Else
            If Trim(TCusCode) = "0" Then
            Else
                If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    ' The savings-number list also adds a TCusCode filter from its numeric part.
                    ' The second pass below then filters the same items by their savno text.
                    QryStr = QryStr & " and TCusCode in(" & Trim(TCusCode) & ") "
                    QryStrl = QryStrl & " and TCusCode in(" & Trim(TCusCode) & ") "
                Else
                End If
            End If
        End If
        TCusCode = ""
        With LstSavNo
            For cntA = 0 To .Items.Count - 1
                If .Items(cntA).Checked Then
                    If Trim(Mid(Trim(.Items(cntA).Text), 1, 10)) <> "ALL" Then
                        ' Takes the text before the backtick, quotes it and doubles any
                        ' apostrophe. For example, "12/A`7" adds "'12/A',", which matches the
                        ' character savno column.
                        TCusCode = TCusCode & "'" & Replace(Trim(Trim(Mid(.Items(cntA).Text, 1, InStr(Trim(.Items(cntA).Text), "`") - 1))), "'", "''") & "',"
                    End If
                End If
            Next
        End With

        ' This exclusion is added whether or not any list was ticked, so rows for the SAVINGSCODE
        ' customer never reach the work table.
        QryStr = QryStr + " and isnull(cuscode,0)<>" & SavCode & " "
        QryStrl = QryStrl + " and isnull(cuscode,0)<>" & SavCode & " "
        If Trim(TCusCode) = "" Then
        Else
            ' A lone '0' entry adds no savno filter.
            If Trim(TCusCode) = "'0'," Then
            Else
                If Trim(TCusCode) = "0" Then
                Else
                    If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                        TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                        QryStr = QryStr & " and savno in(" & Trim(TCusCode) & ") "
                        QryStrl = QryStrl & " and savno in(" & Trim(TCusCode) & ") "
                    Else
                    End If
                End If
            End If
        End If

        ' The work table is cleared before it is recreated. SELECT ... INTO creates the table, and
        ' SQL Server rejects it when a table of that name already exists.
        SKCLEAR("SKSavTranNR" & Node_ID, TranCon)

        SKCREATE(QryStr & " union all " & QryStrl, TranCon)
        ' The sno 0 part gives one Opening row per cuscode. It holds the signed sums of everything
        ' before the From date, with receipts positive and others negative. For example, 500
        ' received and 800 issued gives -300, so RecIss is 'I'. The constant columns pad it to
        ' match the column list of the sno 1 part of the union.
        QryStr = "select 0 sno,'Opening' ACName,'' Name,'31/Dec/1900' Recdate,'' SavNo,cast(0 as decimal(15,2)) SavNo1,sum(case when RecIss='R' then amount else -amount end) Amount,"
        QryStr = QryStr & "sum(case when RecIss='R' then weight else -weight end) Weight,(case when isnull(sum(case when RecIss='R' then amount else -amount end),0)<0 then 'I' else 'R' end) RecIss,"
        QryStr = QryStr & "'' Remarks,Null ChqNo,Null ChqDate,0 No_Ins,0 as UpStaff,'31/Mar/2010' UpDated,0 RefNo,0 RecIssNo,0 YearControl,0 cuscode,0 rate,0 tcuscode,0"
        ' HAVING drops customers whose net amount and net weight are both zero, so they get no
        ' opening row.
        QryStr = QryStr & "branch,0 schemecode from SKSavTranNR" & Node_ID & " where  recdate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'" & _
        " group by cuscode having (isnull(sum(case when RecIss='R' then amount else -amount end),0)<>0 or isnull(sum(case when RecIss='R' then weight else -weight end),0)<>0) union all "

        ' The sno 1 part returns in-range transactions. SavNo1 is the part of savno before any
        ' '/', cast to a number, so "40" sorts before "125/3" instead of after it as text would.
        ' ORDER BY sno places every opening row first, then sorts by date, savings number and
        ' RecIss.
        QryStr = QryStr & "select 1 sno,(select top 1 CusName from " & MAINDB & ".dbo.customer where cuscode=S.TCuscode)ACName,Name,Recdate,SavNo,cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,isnull(sum(Amount),0)Amount,isnull(sum(Weight),0)Weight,RecIss," & _
        "MachineDetails Remarks,ChqNo,ChqDate,No_Ins,UpStaff,UpDated,RefNo,RecIssNo,YearControl,cuscode,rate,tcuscode,branch,schemecode from SKSavTranNR" & Node_ID & " S where recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & _
        Format(DtpToDate.Value, "dd/MMM/yyyy") & "' group by savno,cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) ,cuscode,name,recdate,reciss,MachineDetails,ChqNo,ChqDate,No_Ins,UpStaff,Updated,RefNo,RecIssNo,YearControl,Rate,TCusCode,Branch,SchemeCode order by Sno,Recdate,SavNo1,RecIss"

        ' The reader is read forward only once and is closed after the loop.
        DReader = SKDATA(QryStr, TranCon)

        J = 0
        ClosingBalAmt = 0
        ClosingBalAmt = 0
        ClosingBalWt = 0
        OpenAmtW7s = 0
        OpenWtW7s = 0
        GClosingBalGAmt = 0
        GClosingBalGWt = 0
        GOpenAmt = 0
        GOpenWt = 0
        PrevRecDate = ""
        ' Clear on a ListView removes its columns as well as its items, so the 15 columns are
        ' added again on every run.
        With LstAll
            .Clear()
            ' The CusNo column is only 1 pixel wide, so each data row's item text, the TCusCode,
            ' stays almost hidden.
            .Columns.Add("CusNo", 1, HorizontalAlignment.Left)
            .Columns.Add("RecDate", 120, HorizontalAlignment.Left)
            .Columns.Add("AccName", 220, HorizontalAlignment.Left)
            .Columns.Add("CAmount", 100, HorizontalAlignment.Right)
            .Columns.Add("DAmount", 100, HorizontalAlignment.Right)
            .Columns.Add("CWeight", 100, HorizontalAlignment.Right)
            .Columns.Add("DWeight", 100, HorizontalAlignment.Right)
            .Columns.Add("Rate", 85, HorizontalAlignment.Right)
            .Columns.Add("No_Ins", 50, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 100, HorizontalAlignment.Left)
            .Columns.Add("ChqNo", 150, HorizontalAlignment.Left)
            .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)
            .Columns.Add("PName", 200, HorizontalAlignment.Left)
            .Columns.Add("Sav_No", 100, HorizontalAlignment.Left)
            .Columns.Add("RecNo", 75, HorizontalAlignment.Right)


            ' R must equal the index of the next item added, because rows are filled through
            ' .Items(R) rather than through the item Add returns.
            R = 0
            While DReader.Read
                QryStr = ""
                ' The formatted date text is the group key; a null RecDate gives an empty key.
                If DReader("RecDate") IsNot DBNull.Value Then QryStr = Format(DReader("RecDate"), "dd/MMM/yyyy")
                If UCase(Trim(QryStr)) <> UCase(Trim(PrevRecDate)) Then
                    ' Before starting a new date, the previous date's totals are written as a
                    ' Closing row. On the first record all totals are zero, so no empty closing
                    ' row appears.
                    If Val(ClosingBalAmt) <> 0 Or Val(ClosingBalWt) <> 0 Or Val(OpenAmtW7s) <> 0 Or Val(OpenWtW7s) <> 0 Then
                        .Items.Add("")
                        .Items(.Items.Count - 1).BackColor = Color.Yellow
                        J = 0
                        ' Fourteen blank subitems give indexes 1 to 14, so the cells below can be
                        ' set by index. Index 2 is the AccName column.
                        For J = J To 13
                            .Items(R).SubItems.Add(J).Text = " "
                        Next
                        ' The Closing row puts issue totals under CAmount and CWeight, and the
                        ' other totals under DAmount and DWeight.
                        .Items(R).SubItems(2).Text = "Closing"
                        If Val(ClosingBalAmt) <> 0 Then
                            .Items(R).SubItems(3).Text = Format(Val(ClosingBalAmt), "0.00")
                        End If
                        If Val(OpenAmtW7s) <> 0 Then
                            .Items(R).SubItems(4).Text = Format(Val(OpenAmtW7s), "0.00")
                        End If
                        If Val(ClosingBalWt) <> 0 Then
                            .Items(R).SubItems(5).Text = Format(Val(ClosingBalWt), "0.000")
                        End If
                        If Val(OpenWtW7s) <> 0 Then
                            .Items(R).SubItems(6).Text = Format(Val(OpenWtW7s), "0.000")
                        End If
                        ClosingBalAmt = 0
                        OpenAmtW7s = 0
                        ClosingBalWt = 0
                        OpenWtW7s = 0
                        R = R + 1
                    End If

                    QryStr = ""
                    If DReader("RecDate") IsNot DBNull.Value Then QryStr = Format(DReader("RecDate"), "dd/MMM/yyyy")
                    ' The new date is remembered so that later rows with the same date skip the
                    ' header.
                    PrevRecDate = UCase(Trim(QryStr))
                    .Items.Add("")
                    J = 0
                    For J = J To 13
                        .Items(R).SubItems.Add(J).Text = " "
                    Next
                    ' The header row shows the date in the RecDate column. Opening rows carry
                    ' 31/Dec/1900, so they form the first group under that date.
                    .Items(R).SubItems(1).Text = UCase(Trim(QryStr))
                    QryStr = ""
                    .Items(.Items.Count - 1).BackColor = Color.Aqua
                    R = R + 1
                    QryStr = ""
                    If DReader("TCusCode") IsNot DBNull.Value Then QryStr = DReader("TCusCode")
                    ' The data row's item text is the TCusCode. The cells after it are appended in
                    ' column order, so the sequence of SubItems.Add calls fixes which column each
                    ' value lands in.
                    .Items.Add(Trim(QryStr))
                Else
                    QryStr = ""
                    If DReader("TCusCode") IsNot DBNull.Value Then QryStr = DReader("TCusCode")
                    .Items.Add(Trim(QryStr))
                End If

                QryStr = ""
                HalfAmt = False
                If DReader("sno") IsNot DBNull.Value Then QryStr = DReader("sno")
                ' An sno of 0 marks an Opening row. It is coloured pink and gets no savings
                ' number. HalfAmt keeps it out of the daily Closing totals, but it still counts in
                ' the grand total.
                If Val(QryStr) = 0 Then
                    HalfAmt = True
                    .Items(R).SubItems.Add(0).Text = ""
                    .Items(.Items.Count - 1).BackColor = Color.Pink
                Else
                    QryStr = ""
                    If DReader("SavNo") IsNot DBNull.Value Then QryStr = DReader("SavNo")
                    .Items(R).SubItems.Add(0).Text = Trim(QryStr)
                End If


                QryStr = ""
                If DReader("ACName") IsNot DBNull.Value Then QryStr = DReader("ACName")
                .Items(R).SubItems.Add(1).Text = Trim(QryStr)


                'Amount
                If IIf(DReader("RecIss") & "" = "", "", DReader("RecIss")) = "I" Then
                    ' Issue rows fill CAmount and CWeight and leave DAmount and DWeight blank.
                    ' Values are shown as absolute size, so an opening net of -300 appears as
                    ' 300.00.
                    QryStr = ""
                    If DReader("Amount") IsNot DBNull.Value Then QryStr = DReader("Amount")
                    If Val(QryStr) > 0 Then
                        QryStr = Format(Val(QryStr), "0.00")
                    ElseIf Val(QryStr) < 0 Then
                        QryStr = Format((Val(QryStr) * -1), "0.00")
                    Else
                        QryStr = ""
                    End If
                    ' The running total is built from the formatted text; a zero value was turned
                    ' into "", which Val reads as 0.
                    If Not HalfAmt Then ClosingBalAmt = Val(ClosingBalAmt) + Val(QryStr)
                    GClosingBalGAmt = Val(GClosingBalGAmt) + Val(QryStr)
                    .Items(R).SubItems.Add(2).Text = Trim(QryStr)
                    .Items(R).SubItems.Add(3).Text = ""

                    'Weight
                    QryStr = ""
                    If DReader("Weight") IsNot DBNull.Value Then QryStr = DReader("Weight")
                    If Val(QryStr) > 0 Then
                        QryStr = Format(Val(QryStr), "0.000")
                    ElseIf Val(QryStr) < 0 Then
                        QryStr = Format((Val(QryStr) * -1), "0.000")
                    Else
                        QryStr = ""
                    End If
                    If Not HalfAmt Then ClosingBalWt = Val(ClosingBalWt) + Val(QryStr)
                    GClosingBalGWt = Val(GClosingBalGWt) + Val(QryStr)
                    .Items(R).SubItems.Add(4).Text = Trim(QryStr)
                    .Items(R).SubItems.Add(5).Text = ""
                Else
                    ' Any RecIss other than 'I', including 'R' and blank, fills DAmount and
                    ' DWeight.
                    .Items(R).SubItems.Add(2).Text = ""
                    QryStr = ""
                    If DReader("Amount") IsNot DBNull.Value Then QryStr = DReader("Amount")
                    If Val(QryStr) > 0 Then
                        QryStr = Format(Val(QryStr), "0.00")
                    ElseIf Val(QryStr) < 0 Then
                        QryStr = Format((Val(QryStr) * -1), "0.00")
                    Else
                        QryStr = ""
                    End If
                    ' OpenAmtW7s and OpenWtW7s hold the current date's non-issue amount and
                    ' weight, and are printed in the D columns of the Closing row.
                    If Not HalfAmt Then OpenAmtW7s = Val(OpenAmtW7s) + Val(QryStr)
                    GOpenAmt = Val(GOpenAmt) + Val(QryStr)
                    .Items(R).SubItems.Add(3).Text = Trim(QryStr)
                    .Items(R).SubItems.Add(4).Text = ""
                    'Weight
                    QryStr = ""
                    If DReader("Weight") IsNot DBNull.Value Then QryStr = DReader("Weight")
                    If Val(QryStr) > 0 Then
                        QryStr = Format(Val(QryStr), "0.000")
                    ElseIf Val(QryStr) < 0 Then
                        QryStr = Format((Val(QryStr) * -1), "0.000")
                    Else
                        QryStr = ""
                    End If
                    If Not HalfAmt Then OpenWtW7s = Val(OpenWtW7s) + Val(QryStr)
                    GOpenWt = Val(GOpenWt) + Val(QryStr)
                    .Items(R).SubItems.Add(5).Text = Trim(QryStr)
                End If

                QryStr = ""
                If DReader("Rate") IsNot DBNull.Value Then QryStr = DReader("Rate")
                ' A zero or missing rate is left blank instead of showing 0.00; No_Ins below
                ' follows the same rule.
                If Val(QryStr) <> 0 Then
                    QryStr = Format(Val(QryStr), "0.00")
                Else
                    QryStr = ""
                End If
                .Items(R).SubItems.Add(6).Text = Trim(QryStr)

                QryStr = ""
                If DReader("No_Ins") IsNot DBNull.Value Then QryStr = DReader("No_Ins")
                If Val(QryStr) <> 0 Then
                    QryStr = Format(Val(QryStr), "0")
                Else
                    QryStr = ""
                End If
                .Items(R).SubItems.Add(7).Text = Trim(QryStr)
                QryStr = ""
                ' Remarks carries MachineDetails, aliased in the query; for opening rows it is the
                ' empty string.
                If DReader("Remarks") IsNot DBNull.Value Then QryStr = DReader("Remarks")
                .Items(R).SubItems.Add(8).Text = Trim(QryStr)

                QryStr = ""
                If DReader("ChqNo") IsNot DBNull.Value Then QryStr = DReader("ChqNo")
                .Items(R).SubItems.Add(9).Text = Trim(QryStr)

                QryStr = ""
                If DReader("ChqDate") IsNot DBNull.Value Then QryStr = Format(DReader("ChqDate"), "dd/MMM/yyyy")
                .Items(R).SubItems.Add(10).Text = Trim(QryStr)

                QryStr = ""
                If DReader("Name") IsNot DBNull.Value Then QryStr = DReader("Name")
                .Items(R).SubItems.Add(11).Text = Trim(QryStr)

                QryStr = ""
                If DReader("SavNo") IsNot DBNull.Value Then QryStr = DReader("SavNo")
                .Items(R).SubItems.Add(12).Text = Trim(QryStr)

                QryStr = ""
                If DReader("RecIssNo") IsNot DBNull.Value Then QryStr = DReader("RecIssNo")
                .Items(R).SubItems.Add(13).Text = Trim(QryStr)

                ' R moves past the data row so that the next header, closing or data row is
                ' addressed correctly.
                R = R + 1
            End While
            DReader.Close()
            ' The last date never meets a following date, so its Closing row is written here after
            ' the reader closes.
            If Val(ClosingBalAmt) <> 0 Or Val(ClosingBalWt) <> 0 Or Val(OpenAmtW7s) <> 0 Or Val(OpenWtW7s) <> 0 Then
                .Items.Add("")
                .Items(.Items.Count - 1).BackColor = Color.Yellow
                J = 0
                For J = J To 13
                    .Items(R).SubItems.Add(J).Text = " "
                Next
                .Items(R).SubItems(2).Text = "Closing"
                If Val(ClosingBalAmt) <> 0 Then
                    .Items(R).SubItems(3).Text = Format(Val(ClosingBalAmt), "0.00")
                End If
                If Val(OpenAmtW7s) <> 0 Then
                    .Items(R).SubItems(4).Text = Format(Val(OpenAmtW7s), "0.00")
                End If
                If Val(ClosingBalWt) <> 0 Then
                    .Items(R).SubItems(5).Text = Format(Val(ClosingBalWt), "0.000")
                End If
                If Val(OpenWtW7s) <> 0 Then
                    .Items(R).SubItems(6).Text = Format(Val(OpenWtW7s), "0.000")
                End If
                ClosingBalAmt = 0
                OpenAmtW7s = 0
                ClosingBalWt = 0
                OpenWtW7s = 0
                R = R + 1
            End If
            ' The cyan total row sums every row read, opening balances included, split the same
            ' way into issue and other columns.
            If Val(GClosingBalGAmt) <> 0 Or Val(GClosingBalGWt) <> 0 Or Val(GOpenAmt) <> 0 Or Val(GOpenWt) <> 0 Then
                .Items.Add("")
                .Items(.Items.Count - 1).BackColor = Color.Cyan
                J = 0
                For J = J To 13
                    .Items(R).SubItems.Add(J).Text = " "
                Next
                .Items(R).SubItems(2).Text = "Total Closing"
                If Val(GClosingBalGAmt) <> 0 Then
                    .Items(R).SubItems(3).Text = Format(Val(GClosingBalGAmt), "0.00")
                End If
                If Val(GOpenAmt) <> 0 Then
                    .Items(R).SubItems(4).Text = Format(Val(GOpenAmt), "0.00")
                End If
                If Val(GClosingBalGWt) <> 0 Then
                    .Items(R).SubItems(5).Text = Format(Val(GClosingBalGWt), "0.000")
                End If
                If Val(GOpenWt) <> 0 Then
                    .Items(R).SubItems(6).Text = Format(Val(GOpenWt), "0.000")
                End If
                GClosingBalGAmt = 0
                GOpenAmt = 0
                GClosingBalGWt = 0
                GOpenWt = 0
                R = R + 1
            End If

        End With

        ' The report frame is shown at a fixed position and size over the form, and focus moves to
        ' the list.
        FrameReport.Visible = True
        FrameReport.Top = 3
        FrameReport.Left = 3
        FrameReport.Width = 849
        FrameReport.Height = 668
        LstAll.Focus()
    End Sub

End Class
