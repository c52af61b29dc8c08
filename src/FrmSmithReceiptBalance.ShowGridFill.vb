' Loads saved smith receipt balance entries back into the form. RadioShow_Click fills MsfShow with
' one row per saved receipt. Clicking, double-clicking or entering a cell of that list calls
' FillDatas, which sets the header fields and refills MsfAmount, MsfSeperate and MsfTagNonTag for
' the selected row. ViewShowTF is cleared while MsfShow is rebound and set again afterwards, so
' FillDatas only clears the form during binding. Small handlers colour the focused control and
' make sure each entry grid has a data row.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late bound, so any control with a backcolor property works. Pattern 1 gives aqua and
    ''' 2 a light peach. Any other value, such as the 0 passed by the Leave handlers, restores
    ''' white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)

        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If

    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        ' On Enter, each grid that holds only its header row (Rows.Count = 1) gets one blank row,
        ' and that row becomes current so entry can start. Grids that already have rows are left
        ' alone.
        If e.KeyCode = Keys.Enter Then
            If MsfSeperate.Rows.Count = 1 Then
                MsfSeperate.Rows.Count = MsfSeperate.Rows.Count + 1
                MsfSeperate.Row = MsfSeperate.Rows.Count - 1
            End If
            If MsfAmount.Rows.Count = 1 Then
                MsfAmount.Rows.Count = MsfAmount.Rows.Count + 1
                MsfAmount.Row = MsfAmount.Rows.Count - 1
            End If
            If MsfTagNonTag.Rows.Count = 1 Then
                MsfTagNonTag.Rows.Count = MsfTagNonTag.Rows.Count + 1
                MsfTagNonTag.Row = MsfTagNonTag.Rows.Count - 1
            End If
        End If
    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        With MsfShow
            ' Rebinding the grid can raise EnterCell. With the flag off, FillDatas stops after cls
            ' and loads nothing until binding finishes.
            ViewShowTF = False
            .Visible = True
            Dim SqlDataAdapter As SqlDataAdapter
            Dim SqlConnect As SqlConnection
            SqlConnect = New SqlConnection
            SqlConnect.ConnectionString = TranStr
            SqlConnect.Open()
            Dim SqlString, DateString As String
            Dim DtSet As DataSet
            SqlString = ""


            ' The first column shows RecIssNo under the alias BillNo, while the real BillNo comes
            ' back as BillNos. Dates is text in style 103 (dd/mm/yyyy) for display only. The raw
            ' RDate is kept for the detail lookups.
            SqlString = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith" _
                        & ",BillNo BillNos,RDate,YearControl,Branch,RefNo,CusCode,"

            SqlString = SqlString & "(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(D.Metal,'')) MetalName From DPurchase D "

            SqlString = SqlString & " where isnull(de,'')<>'Y' and  Entrypoint='SMITH RECEIPT BALANCE' and RecIss='R' and Flag='D' "

            ' Grouping on the bill keys and Metal collapses the many detail lines of one receipt
            ' into a single row. The list is sorted newest first.
            SqlString = SqlString & " Group By Metal,RecIssNo,BillNo,RDate,YearControl,Branch,RefNo,CusCode order by RDate Desc, RecIssNo Desc"

            SqlDataAdapter = New SqlDataAdapter(SqlString, SqlConnect)
            DtSet = New DataSet
            ' The table name carries Node_ID, and the grid is bound to the table by that same
            ' name.
            SqlDataAdapter.Fill(DtSet, "SKSMRecS" & Node_ID)
            SqlConnect.Close()
            SqlConnect.Dispose()
            .DataSource = Nothing
            .DataSource = DtSet.Tables("SKSMRecS" & Node_ID)
            ' Only the first three columns keep a width. The hidden ones still hold the keys that
            ' FillDatas reads by column name.
            .Cols(0).Width = 100
            .Cols(0).TextAlign = TextAlignEnum.LeftCenter
            .Cols(1).Width = 80
            .Cols(2).Width = 325
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Refresh()
            ViewShowTF = True
            .Focus()
        End With

    End Sub

    ''' <summary>
    ''' The form is cleared first, so an empty list or a load in progress leaves blank fields.
    ''' Rows.Count &lt;= 1 means the list has no data row below its header.
    ''' </summary>
    Private Sub FillDatas()

        cls()
        If Not ViewShowTF Then Exit Sub

        If MsfShow.Rows.Count <= 1 Then Exit Sub

        ' The party text is the name and the numeric code joined by a backtick. For example, Smith
        ' "RAJ" with CusCode "12" gives "RAJ`12".
        CmbParty.Text = Trim(MsfShow(MsfShow.Row, "Smith") & "") & "`" & Val(Trim(MsfShow(MsfShow.Row, "CusCode") & ""))
        CboMetal.Text = Trim(MsfShow(MsfShow.Row, "MetalName") & "")
        DtpBillDate.Value = Format(MsfShow(MsfShow.Row, "RDate"), "dd/MMM/yyyy")

        Dim Dc As SqlDataReader
        ' Reads the CPAY lines of the selected receipt. They are matched on RefNo, BillNos,
        ' YearControl, RDate and Branch, with single quotes doubled in the text keys. The account
        ' name comes from AgainstCusCode, and lines are ordered by IntLineSet.
        Dc = SKDATA("Select (select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.AgainstCusCode) AcName,*  from DPurchase D where BillType='CPAY' and isnull(De,'')<>'Y' and RefNo=" & Val(MsfShow(MsfShow.Row, "RefNo") & "") & " and BillNo='" & Replace(Trim(MsfShow(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and YearControl='" & Replace(Trim(MsfShow(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow(MsfShow.Row, "Branch") & "") & " and Flag='D' and RecIss='R' Order by IntLineSet", TranCon)
        With MsfAmount
            ' Resetting to the header row drops lines left from an earlier selection before the
            ' new ones are appended.
            .Rows.Count = 1
            Do While Dc.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(Dc("AcName") & "")
                .Item(.Row, 2) = Format(Val(Dc("Amount") & ""), "0.00")
                .Item(.Row, 3) = Trim(Dc("ChqNo") & "")
                ' The cheque date is written only when the field is non-blank. Otherwise the cell
                ' stays empty.
                If Trim(Dc("ChqDate") & "") <> "" Then .Item(.Row, 4) = IIf(Trim(Dc("ChqDate") & "") = "", "", Format(Dc("ChqDate"), "dd/MM/yyyy"))
                .Item(.Row, 5) = Val(Dc("CusCode") & "")
            Loop
        End With
        ' Reads the OLD lines with the same keys and fills MsfSeperate. Weights are shown to 3
        ' decimals and purity to 2, and column 5 keeps ProCode.
        Dc = SKDATA("Select (select top 1 OldShName from " & MAINDB & ".Dbo.OldItem where OldCode=D.ProCode) AcName,*  from DPurchase D where BillType='OLD' and isnull(De,'')<>'Y' and RefNo=" & Val(MsfShow(MsfShow.Row, "RefNo") & "") & " and BillNo='" & Replace(Trim(MsfShow(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and YearControl='" & Replace(Trim(MsfShow(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow(MsfShow.Row, "Branch") & "") & " and Flag='D' and RecIss='R' Order by IntLineSet", TranCon)
        With MsfSeperate
            .Rows.Count = 1
            Do While Dc.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(Dc("AcName") & "")
                .Item(.Row, 2) = Format(Val(Dc("Weight") & ""), "0.000")
                .Item(.Row, 3) = Format(Val(Dc("Purity") & ""), "0.00")
                .Item(.Row, 4) = Format(Val(Dc("PureWeight") & ""), "0.000")
                .Item(.Row, 5) = Val(Dc("ProCode") & "")
            Loop
        End With

        Dim St As String
        St = ""
        St = "Select "
        ' Purity is not stored on the tag. It is found by walking Product to ProductGroup to
        ' StockGroup to StockType.
        St = St & "(select top 1 Purity from StockType where StockTypeCode=(Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,"
        ' Tag rows come from the Taged table on HOServer and are read through MainCon. RecIssNo is
        ' matched against the numeric value of the BillNo column, which holds RecIssNo, not
        ' BillNos.
        St = St & "(select top 1 ShName from Product where ProCode=(select top 1 Procode from SubProduct where SubCode=D.SubCode)) AcName, * from [" & HOServer & "]." & STOCKDB & ".Dbo.Taged D where isnull(De,'')<>'Y' and IRefNo=" & Val(MsfShow(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(Trim(MsfShow(MsfShow.Row, "BillNo") & "")) & " and IYearControl='" & Replace(Trim(MsfShow(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfShow(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and IBranch=" & Val(MsfShow(MsfShow.Row, "Branch") & "") & " "

        Dc = SKDATA(St, MainCon)
        With MsfTagNonTag
            .Rows.Count = 1
            Do While Dc.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(Dc("TagID") & "")
                ' Columns 2 and 10 are not set here.
                .Item(.Row, 3) = Trim(Dc("AcNAme") & "")
                .Item(.Row, 4) = Trim(Dc("Pieces") & "")
                .Item(.Row, 5) = Format(Val(Dc("GrsWeight") & ""), "0.000")
                .Item(.Row, 6) = Format(Val(Dc("LessWeight") & ""), "0.000")
                .Item(.Row, 7) = Format(Val(Dc("NetWeight") & ""), "0.000")
                .Item(.Row, 8) = Format(Val(Dc("Purity") & ""), "0.00")
                ' Pure weight is net weight times purity over 100, computed from the already
                ' formatted cells. For example, net 10.000 at purity 91.60 gives 9.160.
                .Item(.Row, 9) = Format(Val(Val(.Item(.Row, 7) & "") * Val(.Item(.Row, 8) & "")) / 100, "0.000")
                .Item(.Row, 11) = Format(Val(Dc("RateID") & ""), "0.00")
                .Item(.Row, 12) = Val(Dc("SubCode") & "")
            Loop
        End With
        ' CalC runs only after all three grids are filled.
        CalC()
    End Sub


    ''' <summary>
    ''' Every click reloads the form from the current MsfShow row.
    ''' </summary>
    Private Sub MsfShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        FillDatas()
    End Sub

    ''' <summary>
    ''' Double-click loads the row and then hides the list.
    ''' </summary>
    Private Sub MsfShow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.DoubleClick
        FillDatas()
        MsfShow.Visible = False
    End Sub

    Private Sub MsfShow_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnabledChanged
    End Sub

    ''' <summary>
    ''' Moving the current cell with the keyboard also reloads the form.
    ''' </summary>
    Private Sub MsfShow_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        FillDatas()
    End Sub


End Class
