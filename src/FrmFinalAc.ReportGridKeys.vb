' Handles key presses on the final-account report grid MsfReport. Enter acts on the selected cell.
' A stock label lays a drill-down grid over the report, and metal labels fill it from an opening
' (…Ope) or closing (…Clo) stock table whose name ends in Node_ID. Any other cell is treated as an
' account row: it opens the ledger form, copies this form's dates, branches and projects into it,
' and runs its OK handler. T, behind a password, carries the report's non-zero balances into the
' next year's OpeningBal for one branch and project. Ctrl+P prints the grid, and F4 saves it as an
' .xls file and opens it in Excel.
Imports System.Data.SqlClient
Partial Public Class FrmFinalAc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter is handled first. Every other key goes to the outer Else, where T, Ctrl+P and F4 each
    ''' have a branch and any other key does nothing. The overlay grids MsfStock, MsfClosingStock
    ''' and MsfPur share the report's screen area, so each overlay branch shows one of them and
    ''' hides the other two.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Cell tests run top to bottom and the first match wins. The exact "CLOSING STOCK [M]"
        ' test comes first. Next come the metal labels, which are prefix tests tied to column 1
        ' (opening side, MsfStock) or column 3 (closing side, MsfClosingStock). A cell matching
        ' none of them falls to the account lookup at the end, and that includes a metal label in
        ' any other column.
        If e.KeyCode = Keys.Enter Then
            Dim Ty As String = ""
            ' Only an exact match on the whole cell reaches here. No query runs, so
            ' MsfClosingStock is shown with whatever it currently holds.
            If MsfReport(MsfReport.Row, MsfReport.Col) = "CLOSING STOCK [M]" Then
                ' Each drill-down grid is laid exactly over the report, and the other overlays are
                ' hidden so only one is visible at a time.
                MsfStock.Visible = False
                MsfPur.Visible = False
                With MsfClosingStock
                    .Visible = True
                    ' Top, Width, Height and Left are copied from MsfReport at this moment. If the
                    ' report grid is moved or resized later, the overlay keeps these bounds until
                    ' the next Enter.
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 15) = "DIAMONDS Weight" And MsfReport.Col = 1 Then
                ' Column 1 is the opening side. The label is compared on its first 15 characters,
                ' so text after "DIAMONDS Weight" in the same cell still matches. The detail rows
                ' go into MsfStock.
                MsfClosingStock.Visible = False
                MsfPur.Visible = False
                With MsfStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    ' The SQL is built in three pieces: a detail select, a total-row select and an
                    ' ORDER BY. Each piece keeps a space at its edge, so the joined text does not
                    ' run keywords together.
                    Dim StkCmd As String = ""
                    ' Opening stock (…Ope table) for metal 'D', items with non-zero gross weight.
                    ' Detail rows (Sno 0) are grouped by rate and sub-product and valued NetWeight
                    ' × Rate. For example, 1.5 at rate 5000 gives 7500. A union adds one total row
                    ' per metal (Sno 1) whose SubProName is the metal code.
                    StkCmd = "Select 0 Sno,'O' Flag,Metal,SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,ISNULL(Rate,0) Rate,sum(isnull(NetWeight,0)*ISNULL(Rate,0)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='D' group by ISNULL(Rate,0),Metal,SubProName "
                    ' UNION ALL keeps every row without removing duplicates. It needs both selects
                    ' to return the same eight columns in the same order: Sno, Flag, Metal,
                    ' SubProName, NetWeight, Pieces, Rate, Amount. Adding a column to one select
                    ' means adding it to the other at the same position.
                    StkCmd = StkCmd & " union all"
                    ' In this total row, every item has non-zero gross weight, so the CASE always
                    ' takes NetWeight × Rate. The total therefore equals the sum of the detail
                    ' amounts above.
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='D' group by Metal "
                    ' Ordering by Sno first puts the metal total row after all detail rows.
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    ' Each press opens its own connection from RepTranStr. This is separate from
                    ' the MainCon used for the customer lookup further down.
                    Dim CNN As New SqlConnection
                    Dim DS As New DataSet
                    Dim DA As SqlDataAdapter
                    CNN.ConnectionString = RepTranStr
                    ' The connection is opened before the adapter is built and stays open until
                    ' the end of this block, after binding.
                    CNN.Open()
                    DA = New SqlDataAdapter(StkCmd, CNN)
                    ' Fill loads every result row into a table named "SKStkFS" plus Node_ID, and
                    ' the binding line fetches the table by the same name, so the two strings must
                    ' change together. For example, with Node_ID "7" the table is "SKStkFS7". The
                    ' SQL table name uses Trim(Node_ID), but the DataSet table name does not.
                    DA.Fill(DS, "SKStkFS" & Node_ID)
                    ' Binding is cleared before the new table is set, so the grid rebinds to the
                    ' freshly filled table. Each Enter builds a new DataSet, so rows from the
                    ' previous view are not kept.
                    .DataSource = Nothing
                    ' Rebinding to the new table replaces the grid's columns and rows with those
                    ' of this query, so any earlier column settings on MsfStock are rebuilt from
                    ' the new result.
                    .DataSource = DS.Tables("SKStkFS" & Node_ID)
                    ' Columns 0-2 (Sno, Flag, Metal) only drive ordering and grouping and are
                    ' hidden.
                    .Cols(0).Visible = False
                    ' Hiding is done by position. Reordering the select list, or changing the
                    ' grid's fixed columns, changes which columns disappear.
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    ' Refresh repaints the overlay after binding and after the column changes, so
                    ' the new rows appear on this same key press.
                    .Refresh()
                    ' The connection is closed only after binding. The filled DataTable holds its
                    ' rows in memory, so the grid keeps showing them once the connection is
                    ' closed.
                    CNN.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 18) = "DIAMONDS Rate Item" And MsfReport.Col = 1 Then
                ' Rate-item opening detail also goes into MsfStock. The weight and rate views
                ' share this one overlay, so each Enter replaces what the previous view left
                ' there.
                MsfClosingStock.Visible = False
                MsfPur.Visible = False
                With MsfStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Rate-item view: items with zero gross weight, valued by count as Pieces ×
                    ' RateID. For example, 3 pieces at 200 gives 600. NetWeight is Null in the
                    ' detail rows because these items are not weighed.
                    StkCmd = "select 0 Sno,'O' Flag,Metal,SubProName,Null NetWeight,sum(isnull(Pieces,0)) Pieces,isnull(RateID,0) Rate,sum(isnull(Pieces,0)*isnull(RateID,0)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0  and isnull(Metal,'')='D' group by ISNULL(RateID,0),Metal,SubProName "
                    ' As in the weight view, UNION ALL joins detail rows and one total row per
                    ' metal, with matching column order. Here Rate carries RateID in the detail
                    ' part and is Null in the total part.
                    StkCmd = StkCmd & " union all"
                    ' Here every row has zero gross weight, so the CASE always takes Pieces ×
                    ' RateID. The total row also sums NetWeight of these rows, which the detail
                    ' rows leave Null.
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0 and isnull(Metal,'')='D' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    ' These variables are local to this branch's With block. The names differ from
                    ' the weight branch's, but they play the same roles.
                    Dim CNN1 As New SqlConnection
                    Dim DS1 As New DataSet
                    Dim DA1 As SqlDataAdapter
                    CNN1.ConnectionString = RepTranStr
                    CNN1.Open()
                    DA1 = New SqlDataAdapter(StkCmd, CNN1)
                    DA1.Fill(DS1, "SKStkFS" & Node_ID)
                    ' Clearing the binding first makes the grid drop the previous table before it
                    ' binds to the new one from DS1.
                    .DataSource = Nothing
                    .DataSource = DS1.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN1.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 11) = "GOLD Weight" And MsfReport.Col = 1 Then
                ' Gold weight items on the opening side follow the same steps as the diamonds
                ' weight branch, with Metal 'G' and an 11-character prefix test on "GOLD Weight".
                MsfClosingStock.Visible = False
                MsfPur.Visible = False
                With MsfStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Grouping uses ISNULL(Rate,0), so items with no rate fall into the Rate 0
                    ' group. They add nothing to Amount but still add to NetWeight and Pieces. For
                    ' example, two rows of one sub-product with net 2 and 3 at rate 4000 merge
                    ' into one row with NetWeight 5 and Amount 20000. Rows with Null Metal become
                    ' '' and fail the 'G' test, so they never appear.
                    StkCmd = "Select 0 Sno,'O' Flag,Metal,SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,ISNULL(Rate,0) Rate,sum(isnull(NetWeight,0)*ISNULL(Rate,0)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='G' group by ISNULL(Rate,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    ' The total row puts the metal code, here 'G', in SubProName and leaves Rate
                    ' Null. Besides its Sno of 1, it can be told from detail rows by that Null
                    ' Rate.
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='G' group by Metal "
                    ' Detail rows are ordered only by Metal and then SubProName. One sub-product
                    ' at several rates therefore shows as adjacent rows, and this clause does not
                    ' fix their order among themselves.
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN As New SqlConnection
                    Dim DS As New DataSet
                    Dim DA As SqlDataAdapter
                    CNN.ConnectionString = RepTranStr
                    CNN.Open()
                    DA = New SqlDataAdapter(StkCmd, CNN)
                    ' Fill runs the whole UNION query in one round trip. Detail and total rows
                    ' arrive in one table, in the order set by the ORDER BY.
                    DA.Fill(DS, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    ' The gold rows replace whatever MsfStock showed before, including a diamonds
                    ' or silver view.
                    .DataSource = DS.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 14) = "GOLD Rate Item" And MsfReport.Col = 1 Then
                ' Gold rate items on the opening side are matched on the 14-character prefix "GOLD
                ' Rate Item", and the detail goes to MsfStock.
                MsfClosingStock.Visible = False
                MsfPur.Visible = False
                With MsfStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Grouping by ISNULL(RateID,0) splits one sub-product into one row per RateID.
                    ' For example, entries of 2 and 4 pieces at RateID 150 merge into one row of 6
                    ' pieces with Amount 900, and a third entry at 175 gets its own row. RateID is
                    ' shown under the column name Rate, so this view's columns line up with the
                    ' weight view's.
                    StkCmd = "select 0 Sno,'O' Flag,Metal,SubProName,Null NetWeight,sum(isnull(Pieces,0)) Pieces,isnull(RateID,0) Rate,sum(isnull(Pieces,0)*isnull(RateID,0)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0  and isnull(Metal,'')='G' group by ISNULL(RateID,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    ' Pieces with Null become 0 before summing. An item with no piece count still
                    ' enters the total row's NetWeight, but it adds nothing to Pieces or Amount.
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0 and isnull(Metal,'')='G' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN1 As New SqlConnection
                    Dim DS1 As New DataSet
                    Dim DA1 As SqlDataAdapter
                    CNN1.ConnectionString = RepTranStr
                    CNN1.Open()
                    DA1 = New SqlDataAdapter(StkCmd, CNN1)
                    ' The result lands under the same "SKStkFS" plus Node_ID name as every other
                    ' branch. A fresh DataSet is made for each press, so the name never clashes
                    ' with an earlier fill.
                    DA1.Fill(DS1, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS1.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN1.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 13) = "SILVER Weight" And MsfReport.Col = 1 Then
                ' Silver weight items on the opening side are matched on the 13-character prefix
                ' "SILVER Weight", with Metal 'S'.
                MsfClosingStock.Visible = False
                MsfPur.Visible = False
                With MsfStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' The weight views filter on GrsWeight but sum and value NetWeight, so an
                    ' item's gross weight only decides which view lists it. For example, an item
                    ' with gross 10 and net 9.5 at rate 70 shows NetWeight 9.5 and Amount 665.
                    StkCmd = "Select 0 Sno,'O' Flag,Metal,SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,ISNULL(Rate,0) Rate,sum(isnull(NetWeight,0)*ISNULL(Rate,0)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='S' group by ISNULL(Rate,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    ' The total row groups only by Metal. The filter leaves just 'S', so it yields
                    ' one row, or none when no silver item has non-zero gross weight.
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='S' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN As New SqlConnection
                    Dim DS As New DataSet
                    Dim DA As SqlDataAdapter
                    CNN.ConnectionString = RepTranStr
                    CNN.Open()
                    DA = New SqlDataAdapter(StkCmd, CNN)
                    ' If the query returns no rows, the bound table is empty and the overlay shows
                    ' only column headings.
                    DA.Fill(DS, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 16) = "SILVER Rate Item" And MsfReport.Col = 1 Then
                ' Silver rate items on the opening side are matched on "SILVER Rate Item".
                MsfClosingStock.Visible = False
                MsfPur.Visible = False
                With MsfStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Null Pieces or RateID count as 0. For example, 5 pieces with no RateID give
                    ' a row with Rate 0 and Amount 0, and the 5 pieces still count in Pieces.
                    StkCmd = "select 0 Sno,'O' Flag,Metal,SubProName,Null NetWeight,sum(isnull(Pieces,0)) Pieces,isnull(RateID,0) Rate,sum(isnull(Pieces,0)*isnull(RateID,0)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0  and isnull(Metal,'')='S' group by ISNULL(RateID,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0 and isnull(Metal,'')='S' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN1 As New SqlConnection
                    Dim DS1 As New DataSet
                    Dim DA1 As SqlDataAdapter
                    CNN1.ConnectionString = RepTranStr
                    CNN1.Open()
                    DA1 = New SqlDataAdapter(StkCmd, CNN1)
                    DA1.Fill(DS1, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS1.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN1.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 13) = "OTHERS Weight" And MsfReport.Col = 1 Then
                ' Others weight, metal code 'O'. The literal 'O' in the Flag column is a separate
                ' column and is the same in every branch, closing side included. It is not the
                ' metal filter.
                MsfClosingStock.Visible = False
                MsfPur.Visible = False
                With MsfStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Same detail and total shape as the other weight views. Only the Metal value
                    ' in the two WHERE clauses changes between metals, so a change to the query
                    ' shape has to be repeated in each branch.
                    StkCmd = "Select 0 Sno,'O' Flag,Metal,SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,ISNULL(Rate,0) Rate,sum(isnull(NetWeight,0)*ISNULL(Rate,0)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='O' group by ISNULL(Rate,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='O' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN As New SqlConnection
                    Dim DS As New DataSet
                    Dim DA As SqlDataAdapter
                    CNN.ConnectionString = RepTranStr
                    CNN.Open()
                    DA = New SqlDataAdapter(StkCmd, CNN)
                    DA.Fill(DS, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 16) = "OTHERS Rate Item" And MsfReport.Col = 1 Then
                ' Others rate items on the opening side are matched on the 16-character prefix
                ' "OTHERS Rate Item".
                MsfClosingStock.Visible = False
                MsfPur.Visible = False
                With MsfStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Detail rows for metal 'O' with zero gross weight are valued by count. For
                    ' example, 4 pieces at RateID 25 give Pieces 4 and Amount 100.
                    StkCmd = "select 0 Sno,'O' Flag,Metal,SubProName,Null NetWeight,sum(isnull(Pieces,0)) Pieces,isnull(RateID,0) Rate,sum(isnull(Pieces,0)*isnull(RateID,0)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0  and isnull(Metal,'')='O' group by ISNULL(RateID,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Ope" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0 and isnull(Metal,'')='O' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN1 As New SqlConnection
                    Dim DS1 As New DataSet
                    Dim DA1 As SqlDataAdapter
                    CNN1.ConnectionString = RepTranStr
                    CNN1.Open()
                    DA1 = New SqlDataAdapter(StkCmd, CNN1)
                    DA1.Fill(DS1, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS1.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN1.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 15) = "DIAMONDS Weight" And MsfReport.Col = 3 Then
                ' Column 3 is the closing side. The same labels now fill MsfClosingStock from the
                ' …Clo table instead of …Ope, and MsfStock is hidden. A later Enter on "CLOSING
                ' STOCK [M]" shows whichever of these closing views was loaded last.
                MsfStock.Visible = False
                MsfPur.Visible = False
                With MsfClosingStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' This is the opening diamonds weight query pointed at the …Clo table. A
                    ' change to either side's SQL has to be made on the other side too, or the two
                    ' report columns stop being comparable.
                    StkCmd = "Select 0 Sno,'O' Flag,Metal,SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,ISNULL(Rate,0) Rate,sum(isnull(NetWeight,0)*ISNULL(Rate,0)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='D' group by ISNULL(Rate,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='D' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN As New SqlConnection
                    Dim DS As New DataSet
                    Dim DA As SqlDataAdapter
                    CNN.ConnectionString = RepTranStr
                    CNN.Open()
                    DA = New SqlDataAdapter(StkCmd, CNN)
                    ' The table name matches the opening side's, but each press fills a new
                    ' DataSet, so the two sides never share a table object.
                    DA.Fill(DS, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 18) = "DIAMONDS Rate Item" And MsfReport.Col = 3 Then
                ' Diamonds rate items on the closing side go into MsfClosingStock, valued by
                ' Pieces × RateID from the …Clo table.
                MsfStock.Visible = False
                MsfPur.Visible = False
                With MsfClosingStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Closing-side rate detail, grouped by RateID, Metal and SubProName. Each
                    ' distinct RateID of a sub-product gets its own row.
                    StkCmd = "select 0 Sno,'O' Flag,Metal,SubProName,Null NetWeight,sum(isnull(Pieces,0)) Pieces,isnull(RateID,0) Rate,sum(isnull(Pieces,0)*isnull(RateID,0)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0  and isnull(Metal,'')='D' group by ISNULL(RateID,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0 and isnull(Metal,'')='D' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN As New SqlConnection
                    Dim DS As New DataSet
                    Dim DA As SqlDataAdapter
                    CNN.ConnectionString = RepTranStr
                    CNN.Open()
                    DA = New SqlDataAdapter(StkCmd, CNN)
                    DA.Fill(DS, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 11) = "GOLD Weight" And MsfReport.Col = 3 Then
                ' Gold weight items on the closing side are matched on "GOLD Weight" in column 3.
                MsfStock.Visible = False
                MsfPur.Visible = False
                With MsfClosingStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' For example, closing entries of one sub-product with net 1.2 and 0.8 at rate
                    ' 6000 merge into one row with NetWeight 2 and Amount 12000.
                    StkCmd = "Select 0 Sno,'O' Flag,Metal,SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,ISNULL(Rate,0) Rate,sum(isnull(NetWeight,0)*ISNULL(Rate,0)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='G' group by ISNULL(Rate,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='G' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN As New SqlConnection
                    Dim DS As New DataSet
                    Dim DA As SqlDataAdapter
                    CNN.ConnectionString = RepTranStr
                    CNN.Open()
                    DA = New SqlDataAdapter(StkCmd, CNN)
                    DA.Fill(DS, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 14) = "GOLD Rate Item" And MsfReport.Col = 3 Then
                ' Gold rate items on the closing side are matched on "GOLD Rate Item" in column 3.
                MsfStock.Visible = False
                MsfPur.Visible = False
                With MsfClosingStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Closing gold items with zero gross weight are valued as Pieces × RateID and
                    ' grouped per RateID.
                    StkCmd = "select 0 Sno,'O' Flag,Metal,SubProName,Null NetWeight,sum(isnull(Pieces,0)) Pieces,isnull(RateID,0) Rate,sum(isnull(Pieces,0)*isnull(RateID,0)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0  and isnull(Metal,'')='G' group by ISNULL(RateID,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0 and isnull(Metal,'')='G' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN1 As New SqlConnection
                    Dim DS1 As New DataSet
                    Dim DA1 As SqlDataAdapter
                    CNN1.ConnectionString = RepTranStr
                    CNN1.Open()
                    DA1 = New SqlDataAdapter(StkCmd, CNN1)
                    DA1.Fill(DS1, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS1.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN1.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 13) = "SILVER Weight" And MsfReport.Col = 3 Then
                ' Silver weight items on the closing side are matched on "SILVER Weight" in column
                ' 3.
                MsfStock.Visible = False
                MsfPur.Visible = False
                With MsfClosingStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Only closing silver items with non-zero gross weight are listed. An item
                    ' with zero gross weight appears under the silver rate-item view instead.
                    StkCmd = "Select 0 Sno,'O' Flag,Metal,SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,ISNULL(Rate,0) Rate,sum(isnull(NetWeight,0)*ISNULL(Rate,0)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='S' group by ISNULL(Rate,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='S' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN As New SqlConnection
                    Dim DS As New DataSet
                    Dim DA As SqlDataAdapter
                    CNN.ConnectionString = RepTranStr
                    CNN.Open()
                    DA = New SqlDataAdapter(StkCmd, CNN)
                    DA.Fill(DS, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 16) = "SILVER Rate Item" And MsfReport.Col = 3 Then
                ' Silver rate items on the closing side are matched on "SILVER Rate Item" in
                ' column 3.
                MsfStock.Visible = False
                MsfPur.Visible = False
                With MsfClosingStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Closing silver rate detail, valued by count per RateID group.
                    StkCmd = "select 0 Sno,'O' Flag,Metal,SubProName,Null NetWeight,sum(isnull(Pieces,0)) Pieces,isnull(RateID,0) Rate,sum(isnull(Pieces,0)*isnull(RateID,0)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0  and isnull(Metal,'')='S' group by ISNULL(RateID,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0 and isnull(Metal,'')='S' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN1 As New SqlConnection
                    Dim DS1 As New DataSet
                    Dim DA1 As SqlDataAdapter
                    CNN1.ConnectionString = RepTranStr
                    CNN1.Open()
                    DA1 = New SqlDataAdapter(StkCmd, CNN1)
                    DA1.Fill(DS1, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS1.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN1.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 13) = "OTHERS Weight" And MsfReport.Col = 3 Then
                ' Others weight items on the closing side are matched on "OTHERS Weight" in column
                ' 3.
                MsfStock.Visible = False
                MsfPur.Visible = False
                With MsfClosingStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Closing metal 'O' items with non-zero gross weight, valued NetWeight × Rate
                    ' per rate group.
                    StkCmd = "Select 0 Sno,'O' Flag,Metal,SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,ISNULL(Rate,0) Rate,sum(isnull(NetWeight,0)*ISNULL(Rate,0)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='O' group by ISNULL(Rate,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)<>0 and isnull(Metal,'')='O' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN As New SqlConnection
                    Dim DS As New DataSet
                    Dim DA As SqlDataAdapter
                    CNN.ConnectionString = RepTranStr
                    CNN.Open()
                    DA = New SqlDataAdapter(StkCmd, CNN)
                    DA.Fill(DS, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN.Close()
                End With
            ElseIf Mid(MsfReport(MsfReport.Row, MsfReport.Col), 1, 16) = "OTHERS Rate Item" And MsfReport.Col = 3 Then
                ' Others rate items on the closing side are matched on "OTHERS Rate Item" in
                ' column 3.
                MsfStock.Visible = False
                MsfPur.Visible = False
                With MsfClosingStock
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                    Dim StkCmd As String = ""
                    ' Closing metal 'O' items with zero gross weight, valued Pieces × RateID per
                    ' RateID group.
                    StkCmd = "select 0 Sno,'O' Flag,Metal,SubProName,Null NetWeight,sum(isnull(Pieces,0)) Pieces,isnull(RateID,0) Rate,sum(isnull(Pieces,0)*isnull(RateID,0)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0  and isnull(Metal,'')='O' group by ISNULL(RateID,0),Metal,SubProName "
                    StkCmd = StkCmd & " union all"
                    StkCmd = StkCmd & " select 1 Sno,'O' Flag,Metal,Metal SubProName,sum(isnull(NetWeight,0)) NetWeight,sum(isnull(Pieces,0)) Pieces,Null Rate,sum((case when ISNULL(GrsWeight,0)<>0 then isnull(NetWeight,0)*isnull(Rate,0) else isnull(Pieces,0)*isnull(RateID,0) end)) Amount from SKTAGCHPLUSS1Clo" & Trim(Node_ID) & " where ISNULL(GrsWeight,0)=0 and isnull(Metal,'')='O' group by Metal "
                    StkCmd = StkCmd & " Order by Sno,Metal,SubProName"
                    Dim CNN1 As New SqlConnection
                    Dim DS1 As New DataSet
                    Dim DA1 As SqlDataAdapter
                    CNN1.ConnectionString = RepTranStr
                    CNN1.Open()
                    DA1 = New SqlDataAdapter(StkCmd, CNN1)
                    DA1.Fill(DS1, "SKStkFS" & Node_ID)
                    .DataSource = Nothing
                    .DataSource = DS1.Tables("SKStkFS" & Node_ID)
                    .Cols(0).Visible = False
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Refresh()
                    CNN1.Close()
                End With
            ElseIf MsfReport(MsfReport.Row, MsfReport.Col) = "SMITH / DEALER PURCHASE" Then
                ' This needs an exact whole-cell match, and no query runs. MsfPur shows whatever
                ' it already holds, and the other two overlays are hidden.
                MsfClosingStock.Visible = False
                MsfStock.Visible = False
                With MsfPur
                    .Visible = True
                    .Top = MsfReport.Top
                    .Width = MsfReport.Width
                    .Height = MsfReport.Height
                    .Left = MsfReport.Left
                End With
            Else
                ' A cell that matched no label is treated as a request to open the ledger of the
                ' account on its row.
                Dim CUS As Double
                ' A cell in column 1 takes its code from column 0. Any other column takes it from
                ' column 5, matching the left and right halves of the report.
                If MsfReport.Col = 1 Then
                    ' Appending "" turns a Nothing cell into an empty string before Val. Val reads
                    ' only the leading number, so "1045 CASH" gives 1045 and "CASH" gives 0.
                    CUS = Val(MsfReport(MsfReport.Row, 0) & "")
                Else
                    CUS = Val(MsfReport(MsfReport.Row, 5) & "")
                End If
                Dim Dr As SqlDataReader
                ' The customer name is read over MainCon using the numeric code. Closing the
                ' reader straight after the read frees that connection for the commands that
                ' follow.
                Dr = SKDATA("Select CusName from Customer where Cuscode=" & CUS & " ", MainCon)
                If Dr.Read = True Then
                    Ty = Trim(Dr!Cusname & "")
                End If
                Dr.Close()
                ' A blank or non-numeric code gives 0, for example on heading and total rows.
                ' Nothing more is done for those rows.
                If Val(CUS) = 0 Then Exit Sub
                ' "Between dates only" means the ledger is opened without its opening balance.
                If chkbetweendateonly.Checked = True Then
                    Ledgerfrm.ChkOpening.Checked = False
                Else
                    Ledgerfrm.ChkOpening.Checked = True
                End If
                ReturnSet = "FINALAC"
                MainForm.VISIBLES()
                ' VLedgerfrm marks the ledger form as already shown, so Show is called only the
                ' first time.
                If VLedgerfrm = False Then Ledgerfrm.Show()
                ' The flag stays true after the first Show, so later drill-downs reuse the same
                ' ledger form instance instead of showing it again.
                VLedgerfrm = True
                ' The ledger is restored from minimized or maximized, so it is on screen at normal
                ' size when its OK handler runs.
                Ledgerfrm.WindowState = FormWindowState.Normal
                With Ledgerfrm
                    ' The ledger combo is filled with just this account, and only when its head in
                    ' AcHeadMaster is not marked deleted. The name is looked up in the main
                    ' database's customer table.
                    .CmbLedger = FillComboBoxSet1(Ledgerfrm.CmbLedger, "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster a where isnull(de,'')<>'Y' and a.CusCode=" & Val(CUS) & " Order By Name", TranCon, "", 1)
                    ' The dates must be copied before the ledger's own To-date handler and OK
                    ' click run, since both read them.
                    Ledgerfrm.DtpFrDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                    Ledgerfrm.DtpToDate.Value = Format(DtpToDate.Value, "dd/MMM/yyyy")
                    ' The ledger's To-date KeyDown handler is called directly as a method, not
                    ' through a key press, and only once both dates are in place.
                    Ledgerfrm.DtpToDate_KeyDown(Ledgerfrm.DtpToDate, E1)
                    ' The ledger's branch list is emptied, given a single 550-wide column, and
                    ' then refilled from this form's list.
                    With Ledgerfrm.CboBranch
                        .Clear()
                        .Items.Clear()
                        .Clear()
                        .Columns.Add("", 550, HorizontalAlignment.Left)
                        For I As Integer = 0 To CboBranch.Items.Count - 1
                            .Items.Add(CboBranch.Items(I).Text)
                            If CboBranch.Items(I).Checked = True Then .Items(I).Checked = True
                        Next
                    End With
                    With Ledgerfrm.CboProject
                        .Clear()
                        .Items.Clear()
                        .Clear()
                        ' The project list gets the same treatment, with a single 560-wide column.
                        .Columns.Add("", 560, HorizontalAlignment.Left)
                        ' Projects are copied the same way, keeping the same index order.
                        For ii As Integer = 0 To CboProject.Items.Count - 1
                            .Items.Add(CboProject.Items(ii).Text)
                            If CboProject.Items(ii).Checked = True Then .Items(ii).Checked = True
                        Next
                    End With
                    ' OK is clicked last, so the ledger runs with the copied account, dates,
                    ' branches and projects.
                    .CmdOk_Click(.CmdOk, E1)
                End With
            End If
        Else
            ' T with no modifier check starts the year-end carry-forward of balances into next
            ' year's OpeningBal. It runs only after the expected password is entered.
            If e.KeyCode = Keys.T Then
                Dim PPword As String
                ' The input is trimmed and upper-cased before comparison, so case and surrounding
                ' spaces do not matter.
                PPword = UCase(Trim(InputBox("Enter the Password")))
                ' A non-matching entry skips straight to "Invalid Password", and nothing is read
                ' from the grid or written to any database.
                If PPword = UCase(SKPARAMCONTROL("YEARENDPASSWORD", "PARAMTEXT")) Then
                    ' The next-year database name, e.g. "TRANS2324" gives "TRANS2425".
                    Dim TrDb As String = NextYearTranDB()
                    ' The transfer runs only when the next-year database is listed in master's
                    ' SysDatabases. Otherwise it stops here, before anything is updated or
                    ' inserted.
                    If Not GetRecord("Select * from Master.Dbo.SysDatabases where name='" & Trim(TrDb) & "'", MainCon) Then
                        MsgBox("This " & TrDb & " Not Exist")
                        Exit Sub
                    End If
                    ' Both codes start at 0 and stay 0 unless a checked item other than ALL sets
                    ' them. This is what the zero checks further down rely on.
                    Dim PrjCode As Integer = 0
                    Dim BraCode As Integer = 0
                    ' Exactly one branch and one project must be checked. More than one stops
                    ' here. None checked leaves the code at 0 and is caught below.
                    If CboBranch.CheckedItems.Count > 1 Then
                        ' The count test runs before the codes are read, so no more than one
                        ' checked item ever feeds a code.
                        MsgBox("Select Any One Branch and Run Again")
                        Exit Sub
                    End If
                    If CboProject.CheckedItems.Count > 1 Then
                        MsgBox("Select Any One Project and Run Again")
                        Exit Sub
                    End If
                    With CboBranch
                        ' Every branch item is visited, but only a checked one can set BraCode.
                        ' With at most one checked, the code comes from that single item.
                        For I As Integer = 0 To .Items.Count - 1
                            If .Items(I).Checked = True Then
                                ' An item whose first 10 characters trim to "ALL" gives no code.
                                ' So checking only the ALL item leaves the code at 0 and the run
                                ' stops as invalid.
                                If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                                    ' The code is read from the text after the first backtick in
                                    ' the item. For example, "Main`12" gives 12. Val reads only
                                    ' the leading digits of that part.
                                    BraCode = Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1)))
                                End If
                            End If
                        Next
                    End With
                    With CboProject
                        ' Projects follow the branch rules: the ALL item gives no code, and the
                        ' code is the number after the backtick.
                        For I As Integer = 0 To .Items.Count - 1
                            If .Items(I).Checked = True Then
                                If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                                    PrjCode = Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1)))
                                End If
                            End If
                        Next
                    End With
                    ' A zero code means no specific branch was chosen. The opening balances must
                    ' belong to one branch, so the run stops.
                    If Val(BraCode) = 0 Then
                        ' This also covers a checked item whose text after the backtick does not
                        ' start with a number, because Val gives 0 for it.
                        MsgBox("Invalid Branch")
                        Exit Sub
                    End If
                    If Val(PrjCode) = 0 Then
                        MsgBox("Invalid Project")
                        Exit Sub
                    End If
                    ' Before inserting, existing amount-only rows (Weight 0) for this branch and
                    ' project in the next-year OpeningBal are marked De='Y'. The rows inserted
                    ' below also have Weight 0, so running the transfer again retires the earlier
                    ' run's rows instead of doubling the balances. Rows that carry a weight are
                    ' left alone. If this update fails, nothing is inserted.
                    If SKCREATE("Update " & TrDb & ".Dbo.OpeningBal set Transfered='',De='Y' where isnull(De,'')<>'Y' and isnull(Weight,0)=0 and Branch=" & Val(BraCode) & " and ProjectCode=" & Val(PrjCode), TranCon) = False Then
                        ' A False result from SKCREATE stops the run before any insert, so the old
                        ' rows stay live and no new ones are added.
                        MsgBox("UpDate Error")
                        Exit Sub
                    End If
                    ' The column list and the value list are built side by side, and the n-th name
                    ' pairs with the n-th value. A new column needs an entry in both, at the same
                    ' position.
                    Dim fields As String
                    Dim Values As String
                    With MsfReport
                        ' The loop starts at the grid's current row, not the first data row. Rows
                        ' above the selected cell are never carried forward, so the cursor must be
                        ' on the first row to transfer.
                        For I As Integer = .Row To .Rows.Count - 1
                            ' Left side of the report: column 0 holds the account code and column
                            ' 2 the amount. A row is written only when the code is positive and
                            ' the amount is non-zero. Negative amounts are written as they are.
                            If Val(.Item(I, 0) & "") > 0 Then
                                ' The code must be positive, but the amount only has to be
                                ' non-zero. For example, a row with code 1045 and amount -250.5 is
                                ' written with Amount -250.50.
                                If Val(.Item(I, 2) & "") <> 0 Then
                                    fields = "CusCode,"
                                    ' The code goes in as a bare number from Val, unquoted in the
                                    ' SQL. Any text after the digits in the cell is dropped.
                                    Values = Val(.Item(I, 0) & "") & ","
                                    fields = fields & "RDate,"
                                    ' The opening date is the day after the To date, so the
                                    ' balance opens on the first day of the next period.
                                    Values = Values & "'" & Format(DateAdd(DateInterval.Day, 1, DtpToDate.Value), "dd/MMM/yyyy") & "',"
                                    ' Product, sub-product, pieces and every weight field are
                                    ' zero, so each inserted row is an amount-only balance. The
                                    ' zero Weight is what lets the retiring update catch these
                                    ' rows on a later run.
                                    fields = fields & "ProCode,"
                                    Values = Values & "0,"
                                    fields = fields & "SubCode,"
                                    Values = Values & "0,"
                                    fields = fields & "Purity,"
                                    ' Purity is stored as 100 on every year-end row, whichever
                                    ' side of the report the row comes from.
                                    Values = Values & "100,"
                                    fields = fields & "Pieces,"
                                    Values = Values & "0,"
                                    fields = fields & "DiaPieces,"
                                    Values = Values & "0,"
                                    fields = fields & "Weight,"
                                    Values = Values & "0,"
                                    fields = fields & "DiaWeight,"
                                    Values = Values & "0,"
                                    fields = fields & "LessWeight,"
                                    Values = Values & "0,"
                                    fields = fields & "NetWeight,"
                                    Values = Values & "0,"
                                    fields = fields & "PureWeight,"
                                    Values = Values & "0,"
                                    fields = fields & "Remarks,"
                                    ' Every row written by this transfer carries the remark 'YEAR
                                    ' END', whichever side it comes from.
                                    Values = Values & "'YEAR END',"
                                    fields = fields & "Rate,"
                                    Values = Values & "0,"
                                    fields = fields & "MakCharge,"
                                    Values = Values & "0,"
                                    fields = fields & "Others,"
                                    Values = Values & "0,"
                                    fields = fields & "Amount,"
                                    ' The amount is rounded to two places. For example, 1234.567
                                    ' is written as 1234.57 and -50.005 as -50.01.
                                    Values = Values & Format(Val(.Item(I, 2) & ""), "0.00") & ","
                                    fields = fields & "RecIss,"
                                    ' Left-side balances are stored with RecIss 'R'. Right-side
                                    ' balances (below) use 'I'.
                                    Values = Values & "'R',"
                                    fields = fields & "Tax,"
                                    Values = Values & "0,"
                                    fields = fields & "ConvertString,"
                                    Values = Values & "'',"
                                    fields = fields & "RefNo,"
                                    Values = Values & "0,"
                                    fields = fields & "RecIssNo,"
                                    Values = Values & "0,"
                                    fields = fields & "Branch,"
                                    ' Branch and ProjectCode are the single checked branch and
                                    ' project, so one run writes balances for exactly one
                                    ' branch-project pair.
                                    Values = Values & Val(BraCode) & ","
                                    fields = fields & "ProjectCode,"
                                    Values = Values & PrjCode & ","
                                    fields = fields & "updated,"
                                    ' The updated and uptime values are read from the clock as
                                    ' each row is built. Rows from one run can therefore differ by
                                    ' a second or more.
                                    Values = Values & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                    fields = fields & "uptime,"
                                    ' Hour, minute and second are not zero-padded. For example,
                                    ' 9:05:03 is stored as "9:5:3".
                                    Values = Values & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                    fields = fields & "edi,"
                                    ' Both edi and de are written 'N'. Because the retiring update
                                    ' picks rows whose De is not 'Y', rows from this run are
                                    ' picked up and retired by a later run.
                                    Values = Values & "'N',"
                                    fields = fields & "de"
                                    Values = Values & "'N'"
                                    ' A failed insert only shows a message. The loop goes on, and
                                    ' rows already inserted stay, because no transaction wraps the
                                    ' inserts.
                                    If SKCREATE("insert into " & TrDb & ".Dbo.OpeningBal(" & fields & ") values (" & Values & ")", TranCon) = False Then MsgBox("Failed")
                                End If
                            End If
                            ' Right side of the report: column 5 holds the account code and column
                            ' 4 the amount, with the same positive-code and non-zero-amount rules
                            ' as the left side.
                            If Val(.Item(I, 5) & "") > 0 Then
                                ' Both sides of one grid row are checked on their own, so a single
                                ' row can yield zero, one or two inserts.
                                If Val(.Item(I, 4) & "") <> 0 Then
                                    fields = "CusCode,"
                                    ' The right-side code comes from column 5, the same column the
                                    ' ledger drill-down uses for cells outside column 1.
                                    Values = Val(.Item(I, 5) & "") & ","
                                    fields = fields & "RDate,"
                                    Values = Values & "'" & Format(DateAdd(DateInterval.Day, 1, DtpToDate.Value), "dd/MMM/yyyy") & "',"
                                    fields = fields & "ProCode,"
                                    Values = Values & "0,"
                                    fields = fields & "SubCode,"
                                    Values = Values & "0,"
                                    fields = fields & "Purity,"
                                    Values = Values & "100,"
                                    fields = fields & "Pieces,"
                                    Values = Values & "0,"
                                    fields = fields & "DiaPieces,"
                                    Values = Values & "0,"
                                    fields = fields & "Weight,"
                                    Values = Values & "0,"
                                    fields = fields & "DiaWeight,"
                                    Values = Values & "0,"
                                    fields = fields & "LessWeight,"
                                    Values = Values & "0,"
                                    fields = fields & "NetWeight,"
                                    Values = Values & "0,"
                                    fields = fields & "PureWeight,"
                                    Values = Values & "0,"
                                    fields = fields & "Remarks,"
                                    Values = Values & "'YEAR END',"
                                    fields = fields & "Rate,"
                                    Values = Values & "0,"
                                    fields = fields & "MakCharge,"
                                    Values = Values & "0,"
                                    fields = fields & "Others,"
                                    Values = Values & "0,"
                                    fields = fields & "Amount,"
                                    ' The right-side amount comes from column 4 and is rounded to
                                    ' two places the same way as the left.
                                    Values = Values & Format(Val(.Item(I, 4) & ""), "0.00") & ","
                                    fields = fields & "RecIss,"
                                    ' Right-side balances are stored with RecIss 'I'. The rest of
                                    ' the row matches the left side field for field.
                                    Values = Values & "'I',"
                                    fields = fields & "Tax,"
                                    Values = Values & "0,"
                                    fields = fields & "ConvertString,"
                                    Values = Values & "'',"
                                    fields = fields & "RefNo,"
                                    Values = Values & "0,"
                                    fields = fields & "RecIssNo,"
                                    Values = Values & "0,"
                                    fields = fields & "Branch,"
                                    Values = Values & Val(BraCode) & ","
                                    fields = fields & "ProjectCode,"
                                    Values = Values & PrjCode & ","
                                    fields = fields & "updated,"
                                    Values = Values & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                    fields = fields & "uptime,"
                                    Values = Values & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                    fields = fields & "edi,"
                                    Values = Values & "'N',"
                                    fields = fields & "de"
                                    Values = Values & "'N'"
                                    ' A failed right-side insert shows the same "Failed" message.
                                    ' The loop continues with the next grid row.
                                    If SKCREATE("insert into " & TrDb & ".Dbo.OpeningBal(" & fields & ") values (" & Values & ")", TranCon) = False Then MsgBox("Failed")
                                End If
                            End If
                        Next
                    End With
                    ' This message appears whether or not any single insert failed.
                    MsgBox("Process Over")
                Else
                    ' A wrong password ends the handler with this message only.
                    MsgBox("Invalid Password")
                End If
            ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
                ' N gathers the checked project names first, and the report title is appended
                ' after them.
                Dim N As String = ""
                ' Margins are in hundredths of an inch, so a top of 400 leaves 4 inches for the
                ' header block.
                Dim PgSetup As System.Drawing.Printing.PrintDocument = MsfReport.PrintParameters.PrintDocument
                ' Portrait orientation and fixed margins are set on the grid's own print document,
                ' so they apply to the PrintGrid call below.
                With PgSetup.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 75
                    .Margins.Top = 400
                    .Margins.Bottom = 300
                    .Margins.Right = 100
                End With
                Dim I As Integer = 0
                Dim NN As String
                N = ""
                ' The project loop starts at 1, so item 0 is never named. When item 0 is checked,
                ' every other project is listed.
                For I = 1 To CboProject.Items.Count - 1
                    ' Or evaluates both sides. With item 0 checked, every project from index 1 on
                    ' is named; otherwise only the checked ones are. For example, with projects A
                    ' and B checked and item 0 unchecked, N becomes "A,B".
                    If CboProject.Items(0).Checked = True Or CboProject.Items(I).Checked = True Then
                        ' A comma goes in only once N already holds a name, so the list has no
                        ' leading comma.
                        If Trim(N) <> "" Then N = N & ","
                        ' Each item text must contain a backtick. The part before it is the
                        ' printed name.
                        N = N & Trim(Mid(Trim(CboProject.Items(I).Text), 1, InStr(Trim(CboProject.Items(I).Text), "`") - 1))
                    End If
                Next
                NN = ""
                ' The branch loop starts at 0, so when item 0 is checked its own name is printed
                ' along with every branch.
                For I = 0 To CboBranch.Items.Count - 1
                    ' Branch names are collected the same way into NN. Here index 0 is included in
                    ' the loop.
                    If CboBranch.Items(0).Checked = True Or CboBranch.Items(I).Checked = True Then
                        If Trim(NN) <> "" Then NN = NN & ","
                        NN = NN & Trim(Mid(Trim(CboBranch.Items(I).Text), 1, InStr(Trim(CboBranch.Items(I).Text), "`") - 1))
                    End If
                Next
                ' With between-dates, the title shows the From–To range. Otherwise it shows only
                ' the To date after "AS ON".
                If chkbetweendateonly.Checked = True Then
                    N = N & " FINAL ACCOUNT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                Else
                    N = N & " FINAL ACCOUNT AS ON " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                End If
                Dim HD As String = ""
                ' The leading tab in the header places the text in the centre section of the print
                ' header. The header holds the company name, address and phone, the branch list,
                ' and the report title with its date or date range.
                HD = " " & vbTab & COM & vbCrLf & add1 & ", " & add2 & vbCrLf & area & ", " & city & "  " & Phone & vbCrLf & vbCrLf & "Branch : " & NN & vbCrLf & N
                ' Ac collects the names of the checked report kinds, comma-separated, in a fixed
                ' order: BetweenDates, Profit and Loss, Trading, BalanceSheet, Ratio, Summary. For
                ' example, with Trading and Summary checked it reads "Trading, Summary".
                Dim Ac As String = ""
                If chkbetweendateonly.Checked = True Then
                    If Trim(Ac) <> "" Then Ac = Ac & ", "
                    Ac = Ac & "BetweenDates"
                End If
                If ChkPL.Checked = True Then
                    If Trim(Ac) <> "" Then Ac = Ac & ", "
                    Ac = Ac & "Profit and Loss"
                End If
                If ChkTrading.Checked = True Then
                    If Trim(Ac) <> "" Then Ac = Ac & ", "
                    Ac = Ac & "Trading"
                End If
                If ChkBalanceSheet.Checked = True Then
                    If Trim(Ac) <> "" Then Ac = Ac & ", "
                    Ac = Ac & "BalanceSheet"
                End If
                If chkRatio.Checked = True Then
                    If Trim(Ac) <> "" Then Ac = Ac & ", "
                    Ac = Ac & "Ratio"
                End If
                If ChkSummary.Checked = True Then
                    If Trim(Ac) <> "" Then Ac = Ac & ", "
                    Ac = Ac & "Summary"
                End If
                ' The footer lists the checked report kinds. The grid fills {0} with the page
                ' number and {1} with the page count.
                Ac = " " & vbTab & Ac & vbCrLf & "  Page {0} of {1}"
                ' The footer uses an 8-point font and the header a 10-point one. Both are set on
                ' PrintParameters before PrintGrid reads them.
                Dim updated As Font = New Font("Times New Roman (Western)", 8, FontStyle.Regular)
                MsfReport.PrintParameters.FooterFont = updated
                Dim Update As Font = New Font("Times New Roman (Western)", 10, FontStyle.Regular)
                MsfReport.PrintParameters.HeaderFont = Update
                ' "REPORT" is the document name. The flags fit the grid to the page width and show
                ' the preview, page setup and print dialogs.
                MsfReport.PrintGrid("REPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, HD, Ac)
            ElseIf e.KeyCode = Keys.F4 Then
                ' F4 exports the grid as it stands, with hidden rows and columns handled by the
                ' grid's own save routine.
                Dim Dialog As SaveFileDialog = New SaveFileDialog
                Dim file_name As String = ""
                ' The dialog lists only .xls files, and the chosen name is used as the save path
                ' unchanged.
                Dialog.Filter = "(*.xls)|*.xls"
                If (Dialog.ShowDialog = Windows.Forms.DialogResult.OK) Then
                    file_name = Dialog.FileName
                    Dialog.Dispose()
                End If
                ' Cancelling the dialog leaves the name empty and ends the export.
                If Trim(file_name) = "" Then
                    MsgBox("InValid File")
                    Exit Sub
                Else
                    ' The file is written with the fixed cells included, before Excel is started.
                    ' The saved file stays even if Excel cannot be opened.
                    MsfReport.SaveExcel(file_name, "REPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                    ' Excel is held in a plain Object, so the calls on it below are late-bound and
                    ' compile only with Option Strict Off.
                    Dim oApp As Object
                    ' Excel is started by late binding only to open the saved file for viewing.
                    oApp = StartExcel()
                    ' If Excel cannot be started, the message is shown and the handler ends. The
                    ' .xls already written is left on disk.
                    If oApp Is Nothing Then
                        MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                    ' The saved workbook is opened by its full path, and the Excel window is then
                    ' made visible so the user sees the exported report.
                    oApp.Workbooks.Open(file_name)
                    oApp.Visible = True
                End If
            End If
        End If
    End Sub

End Class
