' Drives the stock report grids on this form. Double-clicking a report cell in size-wise mode
' builds a filtered SQL query over the SKTAGMINUS table for the selected subproduct and size and
' binds the grouped result to the details grid. From the report grid, keys print it, export it to
' Excel or close the view. The party combo reloads its customer list on F1. The range box appends
' distinct numeric values to the range grid, which can be cleared or trimmed from the keyboard.
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row of MsfReport whose cell, in the column FillExDetails picks, supplies the size code for
    ''' the details query.
    ''' </summary>
    Dim StartRowS As Integer

    Friend WithEvents TxtOrdRepNo As System.Windows.Forms.TextBox
    Friend WithEvents ChkSizeWise As System.Windows.Forms.CheckBox
    Public WithEvents TxtRange As System.Windows.Forms.TextBox
    Friend WithEvents RadioNonTaged As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTaged As System.Windows.Forms.RadioButton

#Region "Methods"

    ''' <summary>
    ''' Marking every key press as handled stops typed characters from reaching the grid.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Each change of current cell reruns Details, so the detail display follows the cursor.
    ''' </summary>
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Call Details()
    End Sub

#End Region

#Region "Party"
    ''' <summary>
    ''' BackColorSk is called with 1 on entry and with 0 in CmbParty_Leave, so the two handlers work
    ''' as a pair.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                CboPCounter.Focus()

            Case Keys.F1
                ' F1 rebuilds the list from customers not flagged De='Y' whose Category contains
                ' SMITH, VENDOR or DEALER, sorted by name; FillComboBox1's return value replaces
                ' CmbParty.
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%VENDOR%' or isnull(Category,'') like '%DEALER%')  Order by Name", MainCon, "ALL", 1)
        End Select
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
#End Region

#Region "View Event"

    ''' <summary>
    ''' Builds one query from the date range, every filled filter box and the current MsfReport
    ''' cell, then binds the grouped result to MsfExDetails.
    ''' </summary>
    Private Sub FillExDetails()
        Dim SelectedAmt As Integer
        Dim stringQuery As String
        Dim conT As New SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        With MsfReport
            stringQuery = ""
            ' The Null placeholder columns keep every field at a fixed position, because the grid
            ' setup below hides and sizes columns by index. RateID here is the sum of
            ' Pieces*RateID rounded to two places. Rows flagged De='Y' are excluded.
            stringQuery = "Select 0 Sno,P.ProName,S.SubProName Product,S.SubShName ShortName,Null PlusDate,Null TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,isnull(T.SizeCode,0) SizeCode,Null Branch,Null PictPath " & _
                          " from " & RepTranDB & ".Dbo.SKTAGMINUS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
                          " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "

            ' Single quotes are doubled before being embedded in the literal.
            If Trim(TxtNode_Id.Text) <> "" Then stringQuery = stringQuery & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            ' With neither radio checked, no Taged filter is added.
            If RadioTaged.Checked = True Then
                stringQuery = stringQuery & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                stringQuery = stringQuery & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')<>'Y') "
            End If

            ' Val reads the code after the first backtick, so "Ring`12" filters SizeCode=12.
            ' Without a backtick, InStr gives 0 and the whole text goes to Val. Only codes above
            ' zero filter.
            If Trim(CboSize.Text) <> "" Then If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then stringQuery = stringQuery & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            If Trim(CboTagType.Text) <> "" Then If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then stringQuery = stringQuery & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
            ' TCusCodeT is appended verbatim, so it must be empty or start with its own " and ".
            stringQuery = stringQuery & TCusCodeT
            ' Any nonzero lot number filters, including a negative one.
            If Val(CboLot.Text) <> 0 Then stringQuery = stringQuery & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            If Val(TxtPcs.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            ' Both boxes must be positive: 10 and 20 give GrsWeight between 10 and 20. The upper
            ' bound comes from TxtNetWt.
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)

            ' From here on, each box adds an exact match only when its value is above zero; blank
            ' or non-numeric text gives Val 0 and adds nothing.
            If Val(TxtTotDiaAmt.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            If Val(TxtTotDiaWt.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            If Val(TxtTotStAmt.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            If Val(TxtTotStWt.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            If Trim(TxtOrdRepNo.Text) <> "" Then stringQuery = stringQuery & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            ' The tag id is matched as a single quoted value inside in(...).
            If Trim(TxtTagID.Text) <> "" Then stringQuery = stringQuery & " and isnull(t.TagID,'') in('" & Replace(Trim(TxtTagID.Text), "'", "''") & "') "

            ' Two tag numbers give a range. If only one is above zero, it becomes an exact match.
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                stringQuery = stringQuery & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                stringQuery = stringQuery & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                stringQuery = stringQuery & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If

            If Val(TxtLessWt.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            If Val(TxtRateId.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            If Val(TxtRate.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)

            If Val(TxtWasFix.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            If Val(TxtWasPer.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            If Val(TxtWasPcs.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            If Val(TxtWasgm.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)

            If Val(TxtMCfix.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            If Val(TxtMCper.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            If Val(TxtMCpcs.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            If Val(TxtMCgm.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)

            If Val(TxtHMfix.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            If Val(TxtHMper.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            If Val(TxtHMpcs.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            If Val(TxtHMgm.Text) > 0 Then stringQuery = stringQuery & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)

            SelectedAmt = 0
            ' Reads the header text of the current MsfReport column: QTY points one column left
            ' and WEIGHT two columns left. For example, a WEIGHT column 7 makes (StartRowS,5) the
            ' size-code cell. Any other header leaves column 0.
            If VB.UCase(Trim(.Item(0, .Col) & "")) = "QTY" Then
                SelectedAmt = .Col - 1
            ElseIf VB.UCase(Trim(.Item(0, .Col) & "")) = "WEIGHT" Then
                SelectedAmt = .Col - 2
            End If

            ' Subcode comes from column 1 of the current report row.
            stringQuery = stringQuery & " and t.SubCode=" & Val(Trim(.Item(.Row, 1) & "")) & " and isnull(SizeCode,0)=" & Val(Trim(.Item(StartRowS, SelectedAmt) & ""))
            ' Because T.GrsWeight and RateID are in the group by, each distinct gross weight and
            ' rate within the size gets its own row, listed by weight.
            stringQuery = stringQuery & " group by isnull(T.SizeCode,0),proname,SubShName,SubProName,t.procode,t.subcode,T.GrsWeight,isnull(T.RateID,0) Order by T.GrsWeight "

            Dim ss = SKDATA(stringQuery, TranCon)
            ' A fresh connection from TranStr; the adapter opens and closes it itself during Fill.
            conT.ConnectionString = TranStr
            da = New SqlClient.SqlDataAdapter(stringQuery, conT)
            ds = New DataSet
            da.Fill(ds, "StockSizeRange" & Node_ID)
            With MsfExDetails
                .Visible = True
                ' Clearing DataSource first makes the grid rebuild its columns from the new table.
                .DataSource = Nothing
                .DataSource = ds.Tables("StockSizeRange" & Node_ID)
                ' Indexes follow the SELECT order: 0 Sno and 4/5 PlusDate/TagId are hidden, 6–8
                ' are Pieces, GrsWeight and NetWeight, 9 LessWeight is hidden, 10 is RateID, and
                ' column 3 keeps its default width.
                .Cols(0).Visible = False
                .Cols(1).Width = 200
                .Cols(2).Width = 275
                .Cols(4).Visible = False
                .Cols(5).Visible = False
                .Cols(6).Width = 60
                .Cols(7).Width = 75
                .Cols(8).Width = 75
                .Cols(9).Visible = False
                .Cols(10).Width = 75
                For I As Integer = 11 To .Cols.Count - 1
                    .Cols(I).Visible = False
                Next
            End With
        End With
    End Sub

    Private Sub MsfReport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.DoubleClick
        ' Details load only when size-wise mode is ticked.
        If ChkSizeWise.Checked Then FillExDetails()
    End Sub
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim Str As String = ""
            Str = "Minus Report - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " -" & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Dim pd As System.Drawing.Printing.PrintDocument = MsfReport.PrintParameters.PrintDocument
            ' Portrait page; margins are in hundredths of an inch.
            With pd.DefaultPageSettings
                .Landscape = False
                .Margins.Left = 50
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 10
            End With
            ' The title carries the date range, and the footer shows "Page n of m" after two tabs.
            MsfReport.PrintGrid("MINUSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Str, vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports the grid including its fixed header cells, then opens the file in Excel.
            Dim dlgSave As New SaveFileDialog
            Dim Str As String = ""
            dlgSave.Filter = "(*.xls)|*.xls"
            If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then Str = dlgSave.FileName
            dlgSave.Dispose()
            ' Cancelling the dialog leaves Str empty and ends here with a message.
            If Trim(Str) = "" Then MsgBox("InValid File") : Exit Sub
            MsfReport.SaveExcel(Str, "MinusReport", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp As Object
            xlApp = StartExcel()
            ' By this point the file is already saved; only opening it is skipped.
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(Str)
            xlApp.Visible = True

        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape swaps back to Tbl1 and hides the whole report view.
            Tbl1.Visible = True : Tbl2.Visible = False
            FrameView.Visible = False
            MsfReport.Visible = False
        End If
    End Sub
#End Region

#Region "Tagid Range Event"

    Private Sub TxtRange_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter rejects a value already in column 0, comparing numerically and skipping header row 0.
    ''' Otherwise it appends the value as a new row. For example, typing 25 when row 3 holds 25
    ''' shows row 3 and selects the text for retyping.
    ''' </summary>
    Private Sub TxtRange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRange.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim I As Integer = 0
            With MsfRange
                For I = 1 To .Rows.Count - 1
                    If Val(.Item(I, 0)) = Val(TxtRange.Text) Then
                        MsgBox("This Range Match Inside Range at the row line " & I)
                        TxtRange.SelectionStart = 0 : TxtRange.SelectionLength = Len(TxtRange.Text)
                        Exit Sub
                    End If
                Next
                .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                ' Non-numeric text is stored as 0 by Val.
                .Item(.Row, 0) = Val(TxtRange.Text)
                TxtRange.Text = ""
            End With
        End If

    End Sub

    Private Sub TxtRange_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub MsfRange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfRange.KeyDown
        ' R, with or without modifiers, clears the grid and restores just the header row.
        If e.KeyCode = Keys.R Then
            MsfRange.Clear() : MsfRange.Rows.Count = 1
            MsfRange.Item(0, 0) = "RANGE VALUE"
        ElseIf e.KeyCode = Keys.Delete Then
            ' Row 0 is the header and is never removed.
            If MsfRange.Row > 0 Then MsfRange.RemoveItem(MsfRange.Row)
        End If
    End Sub

#End Region

End Class
