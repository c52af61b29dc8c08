' Drills from the minus report grid into grouped rows for one subproduct and size, prints or
' exports that grid, and keeps a list of numeric range values. FillExDetails builds an aggregate
' query from the form's filter controls plus the clicked MsfReport cell, runs it and binds the
' result to MsfExDetails, with column layout tied to the SELECT order. Keyboard handlers on
' MsfReport print (Ctrl+P), save to .xls and open Excel (F4), or go back to the filter panels
' (Escape). TxtRange and MsfRange together keep distinct values in MsfRange's first column below a
' header row.
Imports System.Data.SqlClient
Partial Public Class FrmTagedMinusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row of MsfReport whose cell supplies the size code in FillExDetails; the column comes from
    ''' the clicked column's header.
    ''' </summary>
    Dim StartRowS As Integer

    Friend WithEvents TxtOrdRepNo As System.Windows.Forms.TextBox
    Friend WithEvents ChkSizeWise As System.Windows.Forms.CheckBox
    Public WithEvents TxtRange As System.Windows.Forms.TextBox
    Friend WithEvents RadioNonTaged As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTaged As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Returns one row per size, product and distinct gross weight, so items of equal weight are
    ''' summed together; RateID here is the sum of pieces times RateID, not a single rate.
    ''' </summary>
    Private Sub FillExDetails()
        Dim SS As Integer
        With MsfReport
            Dim i As Integer
            Dim SSQL As String = ""
            ' Column positions in this SELECT are relied on by the MsfExDetails layout below (0
            ' Sno, 1 ProName, 2 Product, 6 Pieces, 7 GrsWeight, 8 NetWeight, 9 LessWeight, 10
            ' RateID), so reordering columns breaks the grid formatting. Rows flagged De='Y' are
            ' excluded.
            SSQL = "Select 0 Sno,P.ProName,S.SubProName Product,S.SubShName ShortName,Null PlusDate,Null TagId," & _
                "sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight," & _
                "sum(T.LessWeight) LessWeight,cast(sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) as decimal(15,2)) RateID,Null OpenCloseSet," & _
                "cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm," & _
                "sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs," & _
                "sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt," & _
                "cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,isnull(T.SizeCode,0) SizeCode,Null Branch,Null PictPath " & _
                " from " & RepTranDB & ".Dbo.SKTAGMINUS" & Trim(Node_ID) & " T inner join" & _
                " " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join" & _
                " " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode" & _
                " and S.Subcode=T.Subcode where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'" & _
                " and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "

            If Not Trim(TxtNode_Id.Text) = "" Then
                SSQL = SSQL & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If

            ' Taged keeps subproducts marked Taged='Y', NonTaged keeps all others; with neither
            ' checked no tag filter is added.
            If RadioTaged.Checked = True Then
                SSQL = SSQL & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where" & _
                        " isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                SSQL = SSQL & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where" & _
                            " isnull(Taged,'')<>'Y') "
            End If

            If Not Trim(CboSize.Text) = "" Then
                ' Combo text is read as "label`code": the number after the backtick is the code,
                ' e.g. "Ring`7" gives 7. Without a backtick InStr returns 0, so the whole text is
                ' passed to Val. A code of zero or a non-numeric code adds no filter.
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If

            If Not Trim(CboTagType.Text) = "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            ' Appended straight after the last condition, so its text must start with its own
            ' connector or be empty.
            SSQL = SSQL & TCusCodeT

            ' Lot uses a non-zero test, unlike the other numeric filters, which need a value above
            ' zero.
            If Not Val(CboLot.Text) = 0 Then SSQL = SSQL & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            If Val(TxtPcs.Text) > 0 Then SSQL = SSQL & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            ' TxtGrsWt is the lower and TxtNetWt the upper bound of one gross weight range; both
            ' must be positive, otherwise neither is applied.
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then SSQL = SSQL & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            If Val(TxtTotDiaAmt.Text) > 0 Then SSQL = SSQL & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            If Val(TxtTotDiaWt.Text) > 0 Then SSQL = SSQL & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            If Val(TxtTotStAmt.Text) > 0 Then SSQL = SSQL & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            If Val(TxtTotStWt.Text) > 0 Then SSQL = SSQL & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            If Not Trim(TxtOrdRepNo.Text) = "" Then SSQL = SSQL & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            If Not Trim(TxtTagID.Text) = "" Then SSQL = SSQL & " and isnull(t.TagID,'') in('" & Replace(Trim(TxtTagID.Text), "'", "''") & "') "
            ' Both tag numbers give a BETWEEN range; when only one is positive it becomes an exact
            ' match, e.g. From=0, To=120 gives tagno=120.
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                SSQL = SSQL & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                SSQL = SSQL & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                SSQL = SSQL & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then SSQL = SSQL & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            If Val(TxtRateId.Text) > 0 Then SSQL = SSQL & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            If Val(TxtRate.Text) > 0 Then SSQL = SSQL & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            If Val(TxtWasFix.Text) > 0 Then SSQL = SSQL & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            If Val(TxtWasPer.Text) > 0 Then SSQL = SSQL & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            If Val(TxtWasPcs.Text) > 0 Then SSQL = SSQL & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            If Val(TxtWasgm.Text) > 0 Then SSQL = SSQL & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            If Val(TxtMCfix.Text) > 0 Then SSQL = SSQL & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            If Val(TxtMCper.Text) > 0 Then SSQL = SSQL & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            If Val(TxtMCpcs.Text) > 0 Then SSQL = SSQL & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            If Val(TxtMCgm.Text) > 0 Then SSQL = SSQL & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            If Val(TxtHMfix.Text) > 0 Then SSQL = SSQL & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            If Val(TxtHMper.Text) > 0 Then SSQL = SSQL & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            If Val(TxtHMpcs.Text) > 0 Then SSQL = SSQL & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            If Val(TxtHMgm.Text) > 0 Then SSQL = SSQL & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            ' Chooses which MsfReport column holds the size code from the clicked column's header:
            ' QTY means one column left, WEIGHT two left, anything else column 0. E.g. clicking
            ' column 7 headed WEIGHT reads the size from column 5.
            SS = 0
            If UCase(Trim(.Item(0, .Col) & "")) = "QTY" Then
                SS = .Col - 1
            ElseIf UCase(Trim(.Item(0, .Col) & "")) = "WEIGHT" Then
                SS = .Col - 2
            End If
            ' Subproduct code is read from column 1 of the clicked row.
            SSQL = SSQL & " and t.SubCode=" & Val(Trim(.Item(.Row, 1) & "")) & " and isnull(SizeCode,0)=" & Val(Trim(.Item(StartRowS, SS) & "")) & ""
            ' GrsWeight is in the GROUP BY, which splits results by each distinct gross weight;
            ' rows come back in ascending weight.
            SSQL = SSQL & " group by isnull(T.SizeCode,0),proname,SubShName,SubProName,t.procode,t.subcode,T.GrsWeight,isnull(T.RateID,0) Order by T.GrsWeight "

            Dim Rs As SqlDataReader
            Rs = SKDATA(SSQL, TranCon)
            Rs.Close()
            Dim da As SqlDataAdapter
            Dim ds As DataSet
            ' Uses its own connection from TranStr; Fill opens and closes a closed connection by
            ' itself.
            Dim TranCn As New SqlConnection
            TranCn.ConnectionString = TranStr
            da = New SqlDataAdapter(SSQL, TranCn)
            ds = New DataSet
            ' The table name includes Node_ID, and the same name is used to read it back for
            ' binding.
            da.Fill(ds, "StockSizeRange" & Node_ID)
            With MsfExDetails
                .Visible = True
                ' Dropping the old binding first makes the grid rebuild its columns from the new
                ' table before the layout below is applied.
                .DataSource = Nothing
                .DataSource = ds.Tables("StockSizeRange" & Node_ID)
                .Cols(0).Visible = False
                .Cols(1).Width = 200 : .Cols(2).Width = 275
                .Cols(4).Visible = False : .Cols(5).Visible = False
                .Cols(6).Width = 60 : .Cols(7).Width = 75 : .Cols(8).Width = 75 : .Cols(9).Visible = False : .Cols(10).Width = 75
                ' Every column after RateID is hidden, including the stone, diamond and code
                ' columns.
                For i = 11 To .Cols.Count - 1
                    .Cols(i).Visible = False
                Next
            End With
        End With
    End Sub
    ''' <summary>
    ''' The drill-down runs on double-click just when size-wise mode is checked; the clicked cell
    ''' decides subproduct and size.
    ''' </summary>
    Private Sub MsfReport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.DoubleClick
        If ChkSizeWise.Checked = True Then FillExDetails()
    End Sub
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim Str As String = ""
            Str = "Minus Report - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " -" & Format(DtpToDate.Value, "dd/MMM/yyyy")
            With MsfReport.PrintParameters.PrintDocument
                Dim DefaultPageSetup As Printing.PageSettings
                ' PageSettings is a reference type, so these edits change the print document's own
                ' defaults. Margins are in hundredths of an inch.
                DefaultPageSetup = .DefaultPageSettings
                DefaultPageSetup.Landscape = False
                DefaultPageSetup.Margins.Left = 50
                DefaultPageSetup.Margins.Top = 100
                DefaultPageSetup.Margins.Bottom = 100
                DefaultPageSetup.Margins.Right = 10
            End With
            ' Title carries the date range; the footer's two leading tabs push the page counter
            ' past the left and centre sections, with {0} and {1} filled by page number and page
            ' count.
            MsfReport.PrintGrid("MINUSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or _
                                                 C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Str, "" & vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            Dim objSaveFile As New SaveFileDialog
            Dim sFileName As String = ""

            objSaveFile.Filter = "(*.xls)|*.xls"
            ' A cancelled dialog leaves the name empty, which is reported as an invalid file below
            ' and nothing is saved.
            If objSaveFile.ShowDialog() = DialogResult.OK Then
                sFileName = objSaveFile.FileName
            End If
            objSaveFile.Dispose()

            If Trim(sFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            ' IncludeFixedCells writes the header row and fixed columns into the sheet as well.
            MsfReport.SaveExcel(sFileName, "MinusReport", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim objApp

            ' The file is already saved here, so when Excel cannot be started the .xls still
            ' exists on disk.
            objApp = StartExcel()

            If objApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If

            objApp.Workbooks.Open(sFileName)
            objApp.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Returns to the filter screen by showing Tbl1 and hiding Tbl2, the frame and the
            ' report grid.
            Tbl1.Visible = True
            Tbl2.Visible = False
            FrameView.Visible = False
            MsfReport.Visible = False
        End If
    End Sub
    Private Sub TxtRange_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Enter
        ' Paired with the Leave handler, which passes 0 instead of 1.
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRange.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RNG As Integer : RNG = 0
            With MsfRange
                ' Row 0 is the header and is skipped. Values are compared numerically, so entering
                ' "5.0" when 5 exists is rejected; the entry is then selected for retyping and
                ' nothing is added. Empty text counts as 0.
                For RNG = 1 To .Rows.Count - 1
                    If Val(.Item(RNG, 0)) = Val(TxtRange.Text) Then MsgBox("This Range Match Inside Range at the row line " & RNG) : TxtRange.SelectionStart = 0 : TxtRange.SelectionLength = Len(TxtRange.Text) : Exit Sub
                Next
                ' Appends a row, moves the cursor to it, stores the number and clears the box for
                ' the next value.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Val(TxtRange.Text) : TxtRange.Text = ""
            End With
        End If
    End Sub
    Private Sub TxtRange_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub MsfRange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfRange.KeyDown
        ' R with any modifier resets the list; Clear also wipes the header text, so it is written
        ' again.
        If e.KeyCode = Keys.R Then
            With MsfRange
                .Clear() : .Rows.Count = 1 : .Item(0, 0) = "RANGE VALUE"
            End With
        ElseIf e.KeyCode = Keys.Delete Then
            With MsfRange
                ' The guard keeps the header row from being removed.
                If .Row > 0 Then .RemoveItem(.Row)
            End With
        End If
    End Sub

End Class
