' Runs the form's view panel and its product search box. F1 in the party box fills it with
' "name`code" items. The view button takes the code after the backtick and uses it, with the date
' range, to copy matching purchase rows from the sales entry point into a per-node report table
' with SELECT INTO. It then reads that table back with a totals row appended. Each edit to the
' search box runs a LIKE query into a product grid, while Enter tries an exact name and then a
' numeric code. The chosen product goes into CmbSubProduct as "name`code" and is passed on to that
' combo's KeyDown handler.
Imports System.Data.SqlClient
Partial Public Class FrmDeaSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so cmdExit_Click can be bound to it; the F10 branch of TxtSearch_KeyDown
    ''' calls that handler directly with this button as sender.
    ''' </summary>
    Public WithEvents cmdExit As System.Windows.Forms.Button

    Private Sub cmdExitV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExitV.Click
        ' Switches back from the view panel to the main frame; the two frames are shown one at a
        ' time.
        Frame1.Visible = True : FrameView.Visible = False
    End Sub
    Private Sub CmbPartyv_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyv.Enter
        ' BackColorSk is called with 1 on Enter and 0 on Leave for each input here, so the pair
        ' must stay matched.
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbPartyv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbPartyv.KeyDown
        Dim CmbSupVack As ComboBox
        ' Enter chains focus party box, from date, to date, then the view button, so the keyboard
        ' alone can run the view.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The list is rebuilt from scratch on every F1, so repeated presses never duplicate
            ' entries.
            CmbSupVack = CmbPartyv : CmbSupVack.Items.Clear()
            ' Only customers that are not marked deleted in either table and whose category is
            ' SMITH or VENDOR are listed, sorted by name. The customer table is read from the
            ' MAINDB database named in the query text.
            MainForm.StrSql = New SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') in ('SMITH','VENDOR') Order By B.CusName", TranCon)
            ' The shared command's connection may still be open from an earlier use, so it is
            ' closed first to keep Open from failing.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open() : MainForm.RSS = MainForm.StrSql.ExecuteReader : R = 0
            Do While MainForm.RSS.Read
                ' Each item is "name`code", for example "RAM GOLD`125"; cmdViewV_Click later
                ' splits on the backtick. A row with a blank name adds an empty item instead.
                CmbSupVack.Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "") & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode") & "")))
                ' R is a form-level counter; it only tells whether any row was read.
                R = R + 1
            Loop
            ' With at least one row, the first name becomes the preselected text; with none the
            ' user is told the list is empty.
            If R > 0 Then CmbSupVack.Text = CmbSupVack.Items.Item(0) : CmbSupVack.Focus() Else MsgBox("SUPPLIER Name Empty")
            CmbSupVack = Nothing
        End If
    End Sub

    Private Sub CmbPartyv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyv.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbPartyv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPartyv.SelectedIndexChanged

    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then cmdViewV.Focus()
    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub cmdViewV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewV.Click
        Dim Dtadapt As SqlDataAdapter, DtSet As DataSet, i As Integer
        Dim Str1 As String, DtTrans As SqlConnection, AcCode As Double
        ' AcCode is read from the parameter store but not used further in this method.
        AcCode = Val(SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))
        DtTrans = New SqlConnection
        If DtTrans.State <> ConnectionState.Closed Then DtTrans.Close()
        DtTrans.ConnectionString = MainStr : DtTrans.Open()

        ' The per-node report table is cleared before SELECT INTO, which needs its target name
        ' free to create it. The node suffix keeps each workstation's table apart.
        SKCLEAR("SKDeaSal" & Node_ID, RepTranCon)
        Str1 = ""
        ' Sno is a constant 1 so every copied row carries a value that the later ORDER BY can use.
        Str1 = "Select InvoiceNo,CONVERT(VARCHAR(10), InvDate, 103) InvDate,CONVERT(VARCHAR(10), RDATE, 103) RDATE1,C.CusName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,Metal,Pieces,Weight,NetWeight,Purity Touch,PureWeight,Rate,Amount,RecIss,RecIssNo,RefNo,Remarks,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UserName,BillDate,BillNo,ChqNo,Chqdate,YearControl,D.ProjectCode,D.Branch,IssBranch,Node_ID,RecIssType,D.De,D.Cuscode,REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,RDate,IntLineSet,1 Sno " _
            & " into " & RepTranDB & ".Dbo.SKDeaSal" & Node_ID _
            & " from DPurchase d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode" _
            & " where isnull(d.de,'')<>'Y' " _
            & " and d.flag in('D') "
        Str1 = Str1 & " and isnull(EntryPoint,'') in('DEASALES') "
        ' Dates are sent as dd/MMM/yyyy text and the range is inclusive through BETWEEN.
        Str1 = Str1 & " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' InStr gives 0 when there is no backtick, so Mid then returns the whole text and Val of a
        ' name gives 0, adding no filter. For "RAM GOLD`125", InStr is 9, Mid from 10 gives "125",
        ' and the filter becomes CusCode=125.
        If Val(Trim(Mid(CmbPartyv.Text, InStr(Trim(CmbPartyv.Text), "`") + 1))) > 0 Then
            Str1 = Str1 & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(CmbPartyv.Text, InStr(Trim(CmbPartyv.Text), "`") + 1)))
        End If
        ' SKCREATE runs the SELECT INTO on TranCon, so the report table exists before the read
        ' below.
        SKCREATE(Str1, TranCon)
        ' Dates falls back from the invoice date to the receipt date, both as dd/mm/yyyy text.
        ' BillNos falls back from the invoice number to RecIssNo cast to text. Detail rows get Rno
        ' 0.
        Str1 = "select (Case when isnull(InvDate,'')<>'' then InvDate else RDate1 end) Dates,(Case when isnull(InvoiceNo,'')<>'' then InvoiceNo else cast(RecIssNo as varchar(100)) end) BillNos,CusName,SubProName,Metal,Pieces,Weight,NetWeight,Touch,PureWeight,Rate,Amount,RecIss,RecIssno,RefNo,Remarks,UserName,BillDate,BillNo,ChqNo,ChqDate,Yearcontrol,ProjectCode,Branch,IssBranch,Node_ID,RecIssType,DE,CusCode,ReDate,RDate,Intlineset,Sno,0 Rno from " & RepTranDB & ".Dbo.SKDeaSal" & Node_ID & " "
        ' UNION ALL lines columns up by position, not name, so both selects must keep the same 34
        ' columns in the same order.
        Str1 = Str1 & " union all "
        ' The totals row sums Pieces, Weight, NetWeight, PureWeight and Amount over the whole
        ' report table, labels CusName as TOTAL and sets Rno to 1.
        Str1 = Str1 & " select Null RDate1,Null BillNo,'TOTAL' CusName,Null SubProName,Null Metal,sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,Null Touch,sum(PureWeight) PureWeight,Null Rate,sum(Amount) Amount,Null RecIss,Null RecIssno,Null RefNo,Null Remarks,Null UserName,Null BillDate,Null BillNo,Null ChqNo,Null ChqDate,Null Yearcontrol,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null DE,Null CusCode,Null ReDate,Null RDate,Null Intlineset,Null Sno,1 Rno from " & RepTranDB & ".Dbo.SKDeaSal" & Node_ID & " "
        ' Sorting on Rno first keeps the totals row after every detail row; the rest of the sort
        ' uses the first select's column names.
        Str1 = Str1 & " order by Rno,RDate,BillNos,CusCode,Sno,YearControl,RefNo,RecIssNo"

        ' The adapter opens and closes TranCon for the fill.
        Dtadapt = New SqlDataAdapter(Str1, TranCon)
        DtSet = New DataSet : Dtadapt.Fill(DtSet, "SKDeaSal" & Node_ID)
        With MsfView
            ' The source is detached before resizing and rebinding, so the new table replaces the
            ' old columns instead of mixing with them.
            .DataSource = Nothing
            .Width = 1025 : .Height = 530
            .Top = 90 : .Left = 0
            .Visible = True
            .DataSource = DtSet.Tables("SKDeaSal" & Node_ID)
            .Refresh()
            ' Columns are hidden by index, so reordering the SELECT changes what shows. Indexes 0
            ' to 3, 5, 6 and 16 stay visible.
            .Cols(0).Width = 80 : .Cols(1).Width = 75 : .Cols(2).Width = 250
            .Cols(4).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            For i = 17 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next i
            .Focus()
        End With
        DtTrans.Close()

    End Sub
    Private Sub TxtSearch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.Enter

        BackColorSk(sender, 1)

    End Sub
    Private Sub TxtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearch.KeyDown
        Dim SelectCmd As String, SearchStr As String, DSearchCon As SqlConnection, DaSt As SqlDataAdapter
        Dim DsSt As DataSet, StrFind As String, BackD As Drawing.Color
        ' Down arrow moves into the result grid at its first row, only when the grid holds more
        ' than one row.
        If e.KeyCode = Keys.Down Then
            With DataProducts
                If .RowCount > 1 Then
                    .FirstDisplayedScrollingRowIndex = 0
                    .CurrentCell = .Item(1, 0)
                    .Refresh()
                    .Focus()
                End If
            End With
        ElseIf e.KeyCode = Keys.Enter Then
            Dim i As Integer
            SearchStr = ""
            ' Enter on a blank box does nothing.
            If Trim(TxtSearch.Text) = "" Then Exit Sub
            i = 0
            ' A lone "*" clears the box and hides the grid, as TextChanged does.
            If TxtSearch.Text = "" Or Trim(TxtSearch.Text) = "*" Then
                TxtSearch.Text = ""
                DataProducts.Visible = False
            Else
                SearchStr = ""
                ' The first lookup is an exact name match, passed as a parameter.
                SearchStr = " where SubProname=@SubProName"
                With DataProducts
                    .Visible = True
                    .Left = 0
                    .Top = 305
                    .Width = CmbSubProduct.Width
                    .Height = 295
                    .DataSource = Nothing
                    .Refresh()

                    DSearchCon = New SqlConnection
                    DSearchCon.ConnectionString = MainStr
                    DSearchCon.Open()
                    SelectCmd = ""
                    SelectCmd = "Select SubCode,SubProName,SubProNameT ProductNames from SubProduct " & SearchStr & " and isnull(Active,'')<>'N' and isnull(Sales,'')<>'N'" & " Order by SubProName "
                    DaSt = New SqlDataAdapter(SelectCmd, DSearchCon)
                    DaSt.SelectCommand.Parameters.AddWithValue("@SubProName", Trim(TxtSearch.Text))
                    DsSt = New DataSet
                    ' The DataSet table name comes from Node_ID; the grid binds to it by that name
                    ' below.
                    DaSt.Fill(DsSt, "SKSuperEstimateV" & Node_ID)
                    DSearchCon.Close()
                    With DataProducts.ColumnHeadersDefaultCellStyle
                        .Alignment = DataGridViewContentAlignment.TopLeft
                        .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                    End With

                    With DataProducts.DefaultCellStyle
                        .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                    End With

                    With DataProducts
                        .Visible = True
                        .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                        .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                        .DataSource = DsSt.Tables("SKSuperEstimateV" & Node_ID)
                        ' Only the name column is shown; SubCode and ProductNames stay bound but
                        ' hidden, and DataProducts_KeyDown still reads SubCode by name.
                        .Columns(0).Visible = False
                        .Columns(1).Width = .Width - 20
                        .Columns(2).Visible = False
                    End With
                    ' The product combo mirrors whatever was typed.
                    CmbSubProduct.Text = TxtSearch.Text
                End With
                With DataProducts
                    ' A row count of 2 is treated as a single match. The row is selected and the
                    ' Enter key event is passed to DataProducts_KeyDown, which picks it without a
                    ' second keypress.
                    If .RowCount = 2 Then
                        DataProducts.FirstDisplayedScrollingRowIndex = 0
                        DataProducts.CurrentCell = DataProducts.Item(1, 0)
                        DataProducts.Refresh()
                        DataProducts.Focus()
                        DataProducts_KeyDown(DataProducts, e)
                        Exit Sub
                    ' With several matches focus moves to the grid's first row so the user
                    ' chooses.
                    ElseIf .RowCount > 1 Then
                        .FirstDisplayedScrollingRowIndex = 0
                        .CurrentCell = .Item(1, 0)
                        .Refresh()
                        .Focus()
                        Exit Sub
                    End If
                End With
                ' When the name lookup yields no usable rows, the text is tried as a product code.
                If DataProducts.RowCount <= 1 Then
                    SearchStr = ""
                    ' Val turns the text into a number: "125" gives SubCode=125, while text
                    ' starting with letters gives SubCode=0.
                    SearchStr = " where SubCode=" & Val(Trim(TxtSearch.Text)) & ""
                    With DataProducts
                        .Visible = True
                        .Left = 0
                        .Top = 305
                        .Width = CmbSubProduct.Width
                        .Height = 295
                        .DataSource = Nothing
                        .Refresh()

                        DSearchCon = New SqlConnection
                        DSearchCon.ConnectionString = MainStr
                        DSearchCon.Open()
                        SelectCmd = ""
                        SelectCmd = "Select SubCode,SubProName,SubProNameT ProductNames from SubProduct " & SearchStr & " and isnull(Active,'')<>'N' and isnull(Sales,'')<>'N'" & " Order by SubProName "
                        DaSt = New SqlDataAdapter(SelectCmd, DSearchCon)
                        DsSt = New DataSet
                        DaSt.Fill(DsSt, "SKSuperEstimateV" & Node_ID)
                        DSearchCon.Close()
                        With DataProducts.ColumnHeadersDefaultCellStyle
                            .Alignment = DataGridViewContentAlignment.TopLeft
                            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                        End With

                        With DataProducts.DefaultCellStyle
                            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                        End With

                        With DataProducts
                            .Visible = True
                            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                            .DataSource = DsSt.Tables("SKSuperEstimateV" & Node_ID)
                            .Columns(0).Visible = False
                            .Columns(1).Width = .Width - 20
                            .Columns(2).Visible = False
                        End With
                        CmbSubProduct.Text = TxtSearch.Text
                    End With
                    ' Same selection rules as the name lookup; when neither lookup finds rows, the
                    ' grid stays visible with no match and focus stays in the box.
                    With DataProducts
                        If .RowCount = 2 Then
                            DataProducts.FirstDisplayedScrollingRowIndex = 0
                            DataProducts.CurrentCell = DataProducts.Item(1, 0)
                            DataProducts.Refresh()
                            DataProducts.Focus()
                            DataProducts_KeyDown(DataProducts, e)
                            Exit Sub
                        ElseIf .RowCount > 1 Then
                            .FirstDisplayedScrollingRowIndex = 0
                            .CurrentCell = .Item(1, 0)
                            .Refresh()
                            .Focus()
                            Exit Sub
                        End If
                    End With
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Clearing the text fires TextChanged, which hides the grid for an empty box.
            TxtSearch.Text = ""
        ElseIf e.KeyCode = Keys.F10 Then
            ' F10 runs the exit handler as if the button were clicked, then hides
            ' MainForm.Picture1 and sets VFrmItemMaster.
            Call cmdExit_Click(cmdExit, SKClick)
            MainForm.Picture1.Visible = False
            VFrmItemMaster = True
        End If
    End Sub
    Private Sub TxtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearch.KeyPress
        ' Every typed character is upper-cased before it reaches the box, so searches are always
        ' sent in capitals.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtSearch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.Leave
        Dim BackD As Drawing.Color
        ' The back color is reset to white before BackColorSk runs with 0.
        TxtSearch.BackColor = Color.White
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSearch.TextChanged
        Dim i As Integer = 0
        Dim SearchStr As String
        Dim j As Integer
        Dim SelectCmd As String
        Dim DSearchCon As SqlConnection
        Dim DaSt As SqlDataAdapter
        Dim DsSt As DataSet, BackD As Drawing.Color
        ' Text changes while the box is hidden run no query.
        If TxtSearch.Visible = False Then Exit Sub
        CmbProduct.Visible = False
        If TxtSearch.Text = "" Or Trim(TxtSearch.Text) = "*" Then
            ' Setting the text to empty here raises TextChanged again, which then takes this same
            ' branch once more.
            TxtSearch.Text = ""
            DataProducts.Visible = False
        Else 'GRID
            SearchStr = ""
            ' A leading space is dropped from the pattern. Each later space ends a chunk with "%".
            ' The next chunk starts at that space, so the space stays in the pattern.
            If Mid$(TxtSearch.Text, 1, 1) = " " Then
                SearchStr = "%"
                j = 2
                For i = 2 To Len(TxtSearch.Text)
                    If Mid$(TxtSearch.Text, i, 1) = " " Then
                        SearchStr = SearchStr & Mid$(TxtSearch.Text, j, i - j) & "%"
                        j = i
                    End If
                Next
                ' After the loop i is one past the length, so Mid takes all the remaining text.
                ' For " AB CD" the pattern is "%AB% CD%".
                SearchStr = SearchStr & Mid$(TxtSearch.Text, j, i) & "%"
            Else
                j = 1
                For i = 1 To Len(TxtSearch.Text)
                    If Mid$(TxtSearch.Text, i, 1) = " " Then
                        SearchStr = SearchStr & Mid$(TxtSearch.Text, j, i - j) & "%"
                        j = i
                    End If
                Next
                ' Without a leading space the same split applies with a "%" in front: "GOLD" gives
                ' "%GOLD%" and "AB CD" gives "%AB% CD%".
                SearchStr = "%" & SearchStr & Mid$(TxtSearch.Text, j, i) & "%"
            End If
            With DataProducts
                .Visible = True
                .Left = 0
                .Top = 305
                .Width = CmbSubProduct.Width
                .Height = 295
                .DataSource = Nothing
                .Refresh()

                DSearchCon = New SqlConnection
                DSearchCon.ConnectionString = MainStr
                DSearchCon.Open()
                SelectCmd = ""
                ' The pattern goes in as a parameter. Only products not marked inactive or
                ' not-for-sale are listed, sorted by name.
                SelectCmd = "Select SubCode,SubProName,SubProNameT ProductNames from SubProduct " & " where SubProname like @SearchStr" & " and isnull(Active,'')<>'N' and isnull(Sales,'')<>'N'" & " Order by SubProName "
                DaSt = New SqlDataAdapter(SelectCmd, DSearchCon)
                DaSt.SelectCommand.Parameters.AddWithValue("@SearchStr", SearchStr)
                DsSt = New DataSet
                DaSt.Fill(DsSt, "SKSuperEstimateV" & Node_ID)
                DSearchCon.Close()
                With DataProducts.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With

                With DataProducts.DefaultCellStyle
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With

                With DataProducts
                    .Visible = True
                    .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                    .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                    .DataSource = DsSt.Tables("SKSuperEstimateV" & Node_ID)
                    .Columns(0).Visible = False
                    .Columns(1).Width = .Width - 20
                    .Columns(2).Visible = False
                End With
                CmbSubProduct.Text = TxtSearch.Text
            End With
        End If
    End Sub
    Private Sub DataProducts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProducts.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Writes the chosen row as "name`code", the same form the party box uses, for example
            ' "RING`42". CmbSubProduct_KeyDown is then run with the form-level E1 event args.
            CmbSubProduct.Text = Trim(DataProducts.Item("SubProName", DataProducts.CurrentRow.Index).Value & "") & "`" & Val(DataProducts.Item("SubCode", DataProducts.CurrentRow.Index).Value & "")
            CmbSubProduct_KeyDown(CmbSubProduct, E1)
        ElseIf e.KeyCode = Keys.Escape Then
            TxtSearch.Focus()
        ElseIf e.KeyCode = Keys.Back Or e.KeyCode = Keys.Left Then
            TxtSearch.Focus()
            TxtSearch.SelectionLength = 0
            TxtSearch.SelectionStart = Len(TxtSearch.Text)
        Else

        End If
    End Sub

End Class
