' Handles the inspection report grid's Ctrl+P print and F4 Excel export, and the party combo box's
' Enter lookup and F1 list refresh. The print path sets page settings from the company code,
' builds a title from the branch, category and to-date, and passes both to the grid's print call.
' On F1, the party handler runs three statements in order: it builds a per-node work table from
' InspTrans and InspTransStone, summarises that table into a second one, and then fills CmbParty
' from the summary. Enter splits the party code from the combo text after the backtick and lists
' that customer's details in LstName.
Imports System.Data.SqlClient
Partial Public Class FrmInspectionReport
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Ctrl+P prints the grid; otherwise only F4 is acted on.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Pg As System.Drawing.Printing.PrintDocument
            Dim Top1, B, Tit1 As String
            Dim xlApp As Object

            Top1 = "" : B = "" : Tit1 = ""
            ' The settings are changed on the grid's own print document, so the PrintGrid call
            ' below uses them.
            Pg = Msf.PrintParameters.PrintDocument
            With Pg.DefaultPageSettings
                .Landscape = True
                ' Company codes in this first list get tighter margins and no signature footer.
                ' Margin values are in hundredths of an inch.
                If UCase(Trim(conset.Compcode)) = "SRRD0" Or UCase(Trim(conset.Compcode)) = "SRRB4" Or UCase(Trim(conset.Compcode)) = "SRRB5" Or UCase(Trim(conset.Compcode)) = "SRRR0" Or UCase(Trim(conset.Compcode)) = "SRRE0" Then
                    .Margins.Left = 100
                    .Margins.Top = 150
                    .Margins.Bottom = 200
                    .Margins.Right = 100
                ElseIf UCase(Trim(conset.Compcode)) = "SRRA4" Or UCase(Trim(conset.Compcode)) = "SRRE8" Or UCase(Trim(conset.Compcode)) = "SRRH0" Or UCase(Trim(conset.Compcode)) = "SRRI0" Or UCase(Trim(conset.Compcode)) = "SRRC8" Or UCase(Trim(conset.Compcode)) = "SRR83" Then
                    ' For this second list of company codes, the footer carries the Prepared,
                    ' Checked, Recommand and Authorised captions on the left of the page counter.
                    Tit1 = "       Prepared                                                            Checked                                                            Recommand                                                            Authorised"
                    .Landscape = True
                    .Margins.Left = 100
                    .Margins.Top = 100
                    .Margins.Bottom = 300
                    .Margins.Right = 100
                Else
                    ' Any other company code gets the default layout: a 4-inch top margin and an
                    ' empty Tit1.
                    .Margins.Left = 75
                    .Margins.Top = 400
                    .Margins.Bottom = 300
                    .Margins.Right = 100
                End If
            End With

            If Trim(Me.CboBranch.Text) <> "" Then
                ' Keeps only the text before the backtick, so a branch entry "North`3" gives
                ' "North".
                B = Trim(Mid(Me.CboBranch.Text, 1, InStr(Trim(Me.CboBranch.Text), "`") - 1))
            Else
                B = "ALL BRANCH"
            End If
            ' The category is appended unless it is blank or "ALL". For example, "North" with
            ' "Gold" gives "North - Gold".
            If Not Trim(Me.CboCategory.Text) = "" Then
                If Not Trim(Me.CboCategory.Text) = "ALL" Then B += " - " & Trim(Me.CboCategory.Text)
            End If
            ' The title reads "INSPECTION REPORT [North - Gold] AS ON" followed by the to-date in
            ' dd/MMM/yyyy format.
            Top1 = "INSPECTION REPORT [" & B & "] AS ON " & Format(Me.DtpToDate.Value, "dd/MMM/yyyy")
            ' FitToPage keeps all columns on one page width. The preview, page setup and print
            ' dialogs are shown in turn. The tabs put the page counter in a separate footer
            ' section from Tit1.
            Msf.PrintGrid("INSPECTIONREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Top1, Tit1 & vbTab & vbTab & "Page {0} of {1}")
            Exit Sub
        Else
            ' F4 exports the grid to an .xls file and opens it in Excel.
            If e.KeyCode = Keys.F4 Then
                Dim xlApp As Object
                Dim SaveFile As New System.Windows.Forms.SaveFileDialog
                Dim FName As String = ""
                SaveFile.Filter = "(*.xls)|*.xls"
                ' A cancelled dialog leaves FName empty, which the next check rejects.
                If SaveFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    FName = SaveFile.FileName
                End If
                SaveFile.Dispose()
                If Trim(FName) = "" Then
                    MsgBox("InValid File")
                    Exit Sub
                End If
                ' IncludeFixedCells writes the header rows and columns as well, so the sheet keeps
                ' its column captions.
                Msf.SaveExcel(FName, "INSPECTIONREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                ' Excel is late-bound through Object. A Nothing result is treated as Excel being
                ' unavailable, but the file has already been saved by then.
                xlApp = StartExcel()
                If xlApp Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' Opens the file just written and shows Excel to the user.
                xlApp.Workbooks.Open(FName)
                xlApp.Visible = True
            End If
        End If
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub

    Private Sub cboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.SelectedIndexChanged
    End Sub


    ''' <summary>
    ''' BackColorSk is called with 1 here and with 0 in CmbParty_Leave, as a pair.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' Enter looks up the party whose numeric code follows the backtick in the combo text.
        If e.KeyCode = Keys.Enter Then
            Dim itm As String = ""
            Dim rR As SqlDataReader = Nothing
            ' A text such as "Name`105" gives code 105. Text with no code, or code 0, skips the
            ' lookup, but focus still moves to CmdView.
            If Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))) <> 0 Then
                TxtCellSearch.Text = ""
                With LstName
                    .Items.Clear()
                    .Clear()
                    ' The subquery takes DealerSeal from the transaction database's AcHeadMaster
                    ' for the same CusCode.
                    rR = conset.SKDATA("select *,(select Top 1 DealerSeal from " & conset.TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer d where cuscode=" & Val(Trim(Mid(Me.CmbParty.Text, InStr(Trim(Me.CmbParty.Text), "`") + 1))), conset.MainCon)
                    R = 0
                    While rR.Read
                        ' The list is reset for each row read, so if more than one customer row
                        ' matched, only the last one stays shown.
                        .Clear()
                        ' The customer name becomes the single column header, and each non-empty
                        ' field below is added as one item.
                        .Columns.Add(IIf((rR!cusname & "") = "", "", rR!cusname), 500, System.Windows.Forms.HorizontalAlignment.Left)
                        itm = ""
                        itm = IIf((rR!DealerSeal & "") = "", "", rR!DealerSeal) : If Not Trim(itm) = "" Then .Items.Add(Trim(itm))
                        itm = "" : itm = IIf((rR!sof & "") = "", "", rR!sof) : If Not Trim(itm) = "" Then .Items.Add(Trim(itm))
                        itm = "" : itm = IIf((rR!cof & "") = "", "", rR!cof) : If Not Trim(itm) = "" Then .Items.Add(Trim(itm))
                        itm = "" : itm = IIf((rR!doorno & "") = "", "", rR!doorno) : If Not Trim(itm) = "" Then .Items.Add(Trim(itm))
                        itm = "" : itm = IIf((rR!add1 & "") = "", "", rR!add1) : If Not Trim(itm) = "" Then .Items.Add(Trim(itm))
                        itm = "" : itm = IIf((rR!add2 & "") = "", "", rR!add2) : If Not Trim(itm) = "" Then .Items.Add(Trim(itm))
                        itm = "" : itm = IIf((rR!add3 & "") = "", "", rR!add3) : If Not Trim(itm) = "" Then .Items.Add(Trim(itm))
                        itm = "" : itm = IIf((rR!area & "") = "", "", rR!area) : If Not Trim(itm) = "" Then .Items.Add(Trim(itm))
                        ' City and pincode share one item, separated by three spaces. The item is
                        ' skipped only when both are empty.
                        itm = "" : itm = IIf((rR!city & "") = "", "", rR!city) & "   " & IIf((rR!pincode & "") = "", "", rR!pincode) : If Not Trim(itm) = "" Then .Items.Add(Trim(itm))
                        itm = "" : itm = IIf((rR!phone & "") = "", "", rR.Item("phone")) : If Not Trim(itm) = "" Then .Items.Add(Trim(itm))
                        ' The cell number goes to TxtCellSearch instead of the list.
                        itm = "" : itm = IIf((rR!cell & "") = "", "", rR.Item("cell")) : If Not Trim(itm) = "" Then Me.TxtCellSearch.Text = Trim(itm)
                        R += 1
                    End While
                    ' R counts the rows read. Zero rows means the code matched no customer.
                    If R = 0 Then
                        MsgBox("Party Name Invalid")
                    End If
                    rR.Close()
                End With
            End If
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the party list from inspection movements that are not flagged De='Y'.
            Dim St As String = ""
            ' The first branch copies the InspTrans rows with all stone and diamond figures set to
            ' 0.
            St = "Select StoneLine,TCusCode,BillNo,RecIss,RDate,De,TagId,Pieces,Weight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt"
            St += ",0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,0 StnWt,0 DiaWt,0 Rno,Procode,SubCode"
            St += ",TagType,SizeCode,ColourCode,Branch,DesignCode,StyleCode into SKINSP" & Trim(conset.Node_ID) & " from InspTrans T where isnull(T.De,'')<>'Y' "
            ' The second branch sums InspTransStone rows with DiaStone='T' into the stone columns
            ' only, grouped per tag and line.
            St += " union all Select StoneLine,TCusCode,BillNo,RecIss,RDate,De,TagId,0 Pieces,0 Weight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt"
            St += ",0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt"
            St += ",0 DiamondAmt,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,0 Rno,Procode,SubCode"
            St += ",TagType,SizeCode,ColourCode,Branch,DesignCode,StyleCode from InspTransStone T"
            St += " where isnull(DiaStone,'')='T' and isnull(T.De,'')<>'Y'  "
            St += " group by StoneLine,TCusCode,BillNo,RecIss,RDate,De,TagId,OpenCloseSet,ProCode,SubCode,TagType,SizeCode,ColourCode,Branch,DesignCode,StyleCode"
            ' The third branch sums DiaStone='D' rows into the diamond columns, so a tag ends up
            ' with separate metal, stone and diamond rows in SKINSP.
            St += " union all Select StoneLine,TCusCode,BillNo,RecIss,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt"
            St += ",0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt"
            St += ",0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,0 Rno,Procode,SubCode"
            St += ",TagType,SizeCode,ColourCode,Branch,DesignCode,StyleCode from InspTransStone T"
            St += " where isnull(DiaStone,'')='D' and isnull(T.De,'')<>'Y' "
            St += " group by StoneLine,TCusCode,BillNo,RecIss,RDate,De,TagId,OpenCloseSet,ProCode,SubCode,TagType,SizeCode,ColourCode,Branch,DesignCode,StyleCode"
            ' The work table name carries Node_ID, so each node gets its own table. SKCLEAR is
            ' called on that name before SKCREATE runs the SELECT INTO.
            conset.SKCLEAR("SKINSP" & Trim(conset.Node_ID), conset.TranCon) : conset.SKCREATE(St, conset.TranCon)
            ' The second pass folds the three kinds of rows into one row per tag and line, taking
            ' the earliest RDate as the date.
            St = "Select min(RDate) RDate,' ' Sele,StoneLine,TCusCode,0 Sno,BillNo,P.ProName,S.SubProName,convert(varchar, Min(Rdate), 103) RDate1"
            ' Rows with reciss='i' add and all others subtract. For example, 10 pieces issued and
            ' 4 received leave 6 outstanding.
            St += ",T.TagId,sum(case when reciss='i' then T.Pieces else T.Pieces*-1 end) Pieces,sum(case when reciss='i' then T.Weight else -T.Weight end) GrsWeight"
            St += ",sum(case when reciss='i' then T.NetWeight else - T.NetWeight end) NetWeight,sum(case when reciss='i' then T.LessWeight else -T.LessWeight end) LessWeight"
            St += ",sum(case when reciss='i' then T.RateID else -T.RateId end) RateID,T.OpenCloseSet"
            ' Weights are rounded to three decimals, and a group with no value gives 0 rather than
            ' NULL.
            St += ",cast(round(isnull(sum(case when reciss='i' then T.StnWtCt else -T.StnWtCt end),0),3) as Decimal(15,3)) StnWtCt"
            St += ",cast(round(isnull(sum(case when reciss='i' then T.DiaWtCt else -T.DiaWtCt End),0),3) as Decimal(15,3)) DiaWtCt"
            St += ",cast(round(isnull(sum(case when reciss='i' then T.StnWtGm else -T.StnWtGm End),0),3) as Decimal(15,3)) StnWtGm"
            St += ",cast(round(isnull(sum(case when reciss='i' then T.DiaWtGm else -T.DiaWtGm End),0),3) as Decimal(15,3)) DiaWtGm"
            St += ",sum(case when reciss='i' then T.StonePcs else -T.StonePcs End) StonePcs,sum(case when reciss='i' then T.DiamondPcs else -T.DiamondPcs End) diamondpcs"
            St += ",sum(case when reciss='i' then T.StoneAmt else -T.StoneAmt End)StoneAmt,sum(case when reciss='i' then T.DiamondAmt else -T.DiamondAmt End)DiamondAmt"
            St += ",cast(round(isnull(sum(case when reciss='i' then T.StnWt else -T.StnWt End),0),3) as Decimal(15,3)) StnWt"
            St += ",cast(round(isnull(sum(case when reciss='i' then T.DiaWt else -T.DiaWt End),0),3) as Decimal(15,3)) DiaWt"
            St += ",T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.ColourCode,T.Branch,T.DesignCode,T.StyleCode"
            ' The inner join to Product drops any rows whose ProCode has no product. SubProduct is
            ' outer-joined, so a missing subproduct only leaves SubProName empty.
            St += " into SKINSP1" & Trim(conset.Node_ID) & " from SKINSP" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode"
            St += " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where isnull(T.De,'')<>'Y' "
            St += " group by StoneLine,TCusCode,BillNo,proname,subproname,tagid,opencloseset,t.procode,t.subcode,t.tagtype,t.sizecode,t.ColourCode,t.branch,T.DesignCode,T.StyleCode"

            conset.SKCLEAR("SKINSP1" & Trim(conset.Node_ID), conset.TranCon) : conset.SKCREATE(St, conset.TranCon)
            ' Returns each party code once, with the name taken from the main database's Customer
            ' table.
            St = "select Distinct (Select Top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Name,TCusCode Code from skinsp1" & Trim(conset.Node_ID) & " D "
            ' With ChkNil unchecked, only parties with a non-zero balance are listed. LessWeight
            ' and RateID are not part of this test.
            If ChkNil.Checked = False Then
                St += " where isnull(pieces,0)<>0 or isnull(GrsWeight,0)<>0 or isnull(NetWeight,0)<>0 or isnull(StnWtCt,0)<>0 or isnull(DiaWtCt,0)<>0 or isnull(StnWtGm,0)<>0 or isnull(DiaWtGm,0)<>0 or isnull(StonePcs,0)<>0 or isnull(DiamondPcs,0)<>0 or isnull(StoneAmt,0)<>0 or isnull(DiamondAmt,0)<>0 or isnull(StnWt,0)<>0 or isnull(DiaWt,0)<>0 "
            End If
            St += " Order by Name"
            ' FillComboBox1's return value is assigned back to the CmbParty field.
            CmbParty = conset.FillComboBox1(Me.CmbParty, St, conset.TranCon, "", 1)

            ' Sending F4 drops down the refreshed list so a party can be picked at once.
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
