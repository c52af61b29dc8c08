' Builds a ledger for smith, vendor and dealer parties in the MSF grid when the View button is
' clicked. It first looks up the party typed in TxtCusID and fills LstAddress. It then draws title
' rows and a column header, and joins purchase, collection, opening, loan, savings, finance and
' deposit figures into one UNION ALL statement. SKCREATE runs that statement, and its result is
' stored in a per-node work table. A second statement, picked by the weight and nil check boxes,
' reads the table back in customer order. The reading loop writes one grid row per entry, keeps
' opening, period and per-customer running totals, and ends with summary rows and the balance text
' boxes.
Imports C1.Win.C1FlexGrid
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmSmithDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps must run in this order: customer lookup, grid reset and styles, title rows, header
    ''' row, work-table build, display query, then the row loop and totals. Later steps read what
    ''' earlier ones leave behind. CustName and TxtCell.Text feed the title rows. The TxtOp text
    ''' boxes, cleared just before the loop, serve as running opening totals inside it.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Holds the customer code of the block being drawn. Like every Double local, it starts at
        ' 0. So the first record read opens the first customer block, unless that record's code is
        ' also 0.
        Dim CusCDeposit As Double
        ' At least one branch must be ticked, because the ticked branch codes become the IN list
        ' that limits every query part. Without one, the handler stops here before touching the
        ' grid.
        If CboBranch.CheckedItems.Count < 1 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        Dim CustName As String = ""
        Dim CusTotRamt As Double = 0, CusTotIamt As Double = 0, CusTotRWt As Double = 0, CusTotIwt As Double = 0
        ' CurTotIAmt, CurTotIWt, CurToTRamt and CurToTRWt take the finished customer's period
        ' totals, rounded, for the "Current Total" row. They are zeroed before each use.
        Dim CurTotIAmt As Double = 0, CurTotIWt As Double = 0, CurToTRamt As Double = 0, CurToTRWt As Double = 0
        Dim ttCIA As Double = 0, ttCRA As Double = 0, ttCIW As Double = 0, ttCRW As Double = 0
        Dim XTotIAmt As Double = 0, XToTRamt As Double = 0, XTotIWt As Double = 0, XToTRWt As Double = 0
        ' CusTotGWt collects every positive weight of the current customer, opening and period
        ' alike. TotCusGWt collects every negative weight as a positive number. The pair drives
        ' the gross weight Total and Balance rows written at each customer change.
        Dim CusTotGWt As Double = 0, TotCusGWt As Double = 0
        ' When a customer closes, IIam receives the net amount if issues exceed receipts and RRam
        ' receives it if receipts exceed issues. So at most one of the two is non-zero in the
        ' Total row.
        Dim IIam As Double = 0, IIwt As Double = 0, RRam As Double = 0, RRwt As Double = 0
        Dim TotCRamt As Double = 0, TotCIamt As Double = 0, TotCRWt As Double = 0, TotCIwt As Double = 0
        ' Looks up the party by the short name typed in TxtCusID, doubling any single quote so the
        ' text stays inside the SQL literal. Only rows not flagged deleted (de other than 'Y')
        ' match, and Category must contain SMITH, VENDOR or DEALER. The same category rule later
        ' limits every ledger row.
        Dim Rs As SqlDataReader = conset.SKDATA("Select * from customer A where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y' and (isnull(A.Category,'') like '%SMITH%' or isnull(A.Category,'') like '%VENDOR%' or isnull(A.Category,'') like '%DEALER%')", conset.MainCon)
        ' Only the first matching row is read; any further match with the same short name is
        ' ignored.
        If Rs.Read Then
            ' TxtCell is filled from the found row. Later it supplies the contact banner under the
            ' customer name.
            TxtCell.Text = Trim(Rs("Cell") & "")
            ' Each non-blank part of the record becomes one list line, in a fixed order from name
            ' to tax numbers. The door number gets a trailing comma and shares a line with Add1,
            ' so "12" and "Main Road" give "12, Main Road". City and Pincode share a line joined
            ' by a space.
            With LstAddress
                .Items.Clear()
                Dim str As String = ""
                ' CustName is kept for the customer banner. When it is blank, the loop adds a
                ' heading row for each customer instead.
                str = Trim(Rs("CusName") & "") : CustName = Trim(str)
                If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("Sof") & "") : If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("DoorNo") & "") : If Trim(str) <> "" Then str = str & ", "
                str = str & Trim(Rs("Add1") & "") : If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("Add2") & "") : If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("Add3") & "") : If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("Area") & "") : If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("City") & "") & " " & Trim(Rs("Pincode") & "") : If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("Phone") & "") : If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("Cell") & "") : If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("Email") & "") : If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("TinNo") & "") : If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("PanNo") & "") : If Trim(str) <> "" Then .Items.Add(str)
                str = Trim(Rs("GstNos") & "") : If Trim(str) <> "" Then .Items.Add(str)
                ' Val turns the stored code into a number, so a missing or non-numeric code
                ' becomes 0, which the test below rejects.
                TxtCusCode.Text = Val(Rs("CusCode") & "")
            End With
        Else
            ' A failed lookup blanks the code so the next test stops the report. LstAddress and
            ' TxtCell keep whatever they showed before.
            MsgBox("Invalid Customer ID")
            TxtCusCode.Text = ""
        End If
        ' Everything after this needs a positive customer code; 0 or less ends the handler with
        ' only a message. The ledger queries below are not limited to this code, though. They take
        ' a customer limit only from CmbLedger.
        If Val(TxtCusCode.Text) <= 0 Then
            MsgBox("Invalid Customer")
        Else ' display
            Dim GfMessage As String = ""
            Dim temporary As String = ""
            ' Clear empties the grid and Rows.Count = 1 leaves one row, which becomes the first
            ' title row. Every later row is appended the same way: Rows.Count grows by one and
            ' .Row moves to the new last index, which the following Item calls write into.
            With MSF
                .Visible = True
                .Clear()
                .Rows.Count = 1
                ' Named cell styles for the report. S1 (bold 12-point Times New Roman, black)
                ' marks the column header and the TOTAL and BALANCE rows. S5 marks the company and
                ' customer name banners. The remaining styles are registered on the grid by name.
                Dim Bfont As Font = New Font("Times New Roman", 12, FontStyle.Regular)
                Dim bigfont As Font = New Font("Times New Roman", 12, FontStyle.Bold)
                Dim bigFont1 As Font = New Font("Times New Roman", 14, FontStyle.Bold)
                Dim S1 As CellStyle = Nothing
                S1 = .Styles.Add("Font1")
                S1.Font = bigfont
                S1.ForeColor = Color.Black
                Dim Style9 As C1.Win.C1FlexGrid.CellStyle = Nothing
                Style9 = .Styles.Add("CRight1")
                Style9.Font = bigfont
                Style9.TextAlign = TextAlignEnum.RightCenter
                Dim Style4 As C1.Win.C1FlexGrid.CellStyle = Nothing
                Style4 = .Styles.Add("CLeft1")
                Style4.TextAlign = TextAlignEnum.LeftCenter
                Style4.Font = bigfont
                S1.ForeColor = Color.Black

                Dim S2 As CellStyle = Nothing
                S2 = .Styles.Add("Font2")
                S2.Font = bigfont
                ' S2 to S4 take their colour, and S4 its font, from Label4, so they follow that
                ' label's appearance on the form.
                S2.ForeColor = Label4.ForeColor

                Dim S3 As CellStyle = Nothing
                S3 = .Styles.Add("Font3")
                S3.Font = bigFont1
                S3.ForeColor = Label4.ForeColor

                Dim S4 As CellStyle = Nothing
                S4 = .Styles.Add("SmallFont")
                S4.Font = Label4.Font
                S4.ForeColor = Label4.ForeColor

                Dim S5 As CellStyle = Nothing
                S5 = .Styles.Add("bigFont")
                ' The banner style copies Label29's font and Label1's colour. Changing those
                ' labels in the designer changes the banners too.
                S5.Font = Label29.Font
                S5.ForeColor = Label1.ForeColor

                Dim S6 As CellStyle = Nothing
                S6 = .Styles.Add("CLeft")
                S6.TextAlign = TextAlignEnum.LeftCenter

                Dim S7 As CellStyle = Nothing
                S7 = .Styles.Add("CCenter")
                S7.TextAlign = TextAlignEnum.CenterCenter

                Dim S6_1 As CellStyle = Nothing
                S6_1 = .Styles.Add("CRight")
                S6_1.TextAlign = TextAlignEnum.RightCenter

                Dim S8 As CellStyle = Nothing
                S8 = .Styles.Add("Yellow")
                S8.BackColor = Color.Yellow

                Dim S9 As CellStyle = Nothing
                S9 = .Styles.Add("Cyan")
                S9.BackColor = Color.Cyan

                Dim S10 As CellStyle = Nothing
                S10 = .Styles.Add("White")
                S10.BackColor = Color.White

                Dim S11 As CellStyle = Nothing
                S11 = .Styles.Add("Blue")
                S11.BackColor = Color.MediumPurple

                Dim S12 As CellStyle = Nothing
                S12 = .Styles.Add("Green")
                S12.BackColor = Color.LimeGreen

                Dim S13 As CellStyle = Nothing
                S13 = .Styles.Add("Rose")
                S13.BackColor = Color.LightPink

                Dim S14 As CellStyle = Nothing
                S14 = .Styles.Add("Gray")
                S14.BackColor = Color.LightGray

                Dim S15 As CellStyle = Nothing
                S15 = .Styles.Add("Orange")
                S15.BackColor = Color.Red

                ' sBor1 draws a black horizontal border of width 1. It is set as the row style of
                ' the column header and of the TOTAL and BALANCE rows, which sets those rows apart
                ' from the entry rows.
                Dim sBor1 As C1.Win.C1FlexGrid.CellStyle
                sBor1 = MSF.Styles.Add("test")
                sBor1 = MSF.Styles.Add("b")
                sBor1.Border.Direction = BorderDirEnum.Horizontal
                sBor1.Border.Color = System.Drawing.Color.Black
                sBor1.Border.Width = 1
                sBor1.Border.Style = 6

                S8 = Nothing
                S8 = .Styles.Add("Yellow")
                S8.BackColor = Color.Yellow

                S12 = Nothing
                S12 = .Styles.Add("Green")
                S12.BackColor = Color.LightGreen

                Dim S13s As CellStyle = Nothing
                S13s = .Styles.Add("cyan")
                S13s.BackColor = Color.Cyan

                Dim S14s As CellStyle = Nothing
                S14s = .Styles.Add("pink")
                S14s.BackColor = Color.Pink

                Dim TempCusCode As String = "XXXXXX", PTempCode As String = "XXXXXX", SubTempCode As String = "XXXXXX", DesignGrp As String = "..xxxx..df"
                Dim ttdisamt As Double = 0, ttdiswt As Double = 0, ttdamt As Double = 0, ttdwt As Double = 0, ttcamt As Double = 0, ttcwt As Double = 0
                Dim DetNam As String = ""

                .Rows.Count = 1
                ' The report uses 19 columns, indices 0 to 18. The header row later names each one
                ' and hides those that only carry data with a row.
                .Cols.Count = 19

                '------------------------------------------------------------   titlebar
                .Row = .Rows.Count - 1
                ' The first banner reuses row 0 left by the reset. When the company name from
                ' conset.COM is blank, that row stays empty and the next banner is appended after
                ' it.
                Dim coli As Integer = 0
                DetNam = conset.COM
                If Trim(DetNam) <> "" Then
                    ' Each banner writes the same text into all 19 cells and turns on free merging
                    ' for its row. The grid then joins equal neighbouring cells, so the text shows
                    ' once, centred across the full width.
                    For coli = 0 To .Cols.Count - 1
                        .Item(.Row, coli) = DetNam
                        .SetCellStyle(.Row, coli, S5)
                    Next
                    ' Column 1 is set to left alignment here and again for each banner, but the
                    ' row-level CenterCenter setting that follows is what the merged banner uses.
                    .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                ' The address, area with city, and phone banners are added only when non-blank.
                ' Trim removes the joining space, so two blank parts give an empty string and no
                ' row.
                DetNam = conset.add1 & " " & conset.add2
                If Trim(DetNam) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    For coli = 0 To .Cols.Count - 1
                        .Item(.Row, coli) = DetNam
                    Next
                    .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 20
                End If
                DetNam = conset.area & " " & conset.city
                If Trim(DetNam) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    For coli = 0 To .Cols.Count - 1
                        .Item(.Row, coli) = DetNam
                    Next
                    .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 20
                End If
                DetNam = conset.phone
                If Trim(DetNam) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    For coli = 0 To .Cols.Count - 1
                        .Item(.Row, coli) = DetNam
                    Next
                    .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 20
                End If
                ' A spacer row of single spaces is always added between the company lines and the
                ' party lines.
                DetNam = " "
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                For coli = 0 To .Cols.Count - 1
                    .Item(.Row, coli) = DetNam
                Next
                .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                .AllowMerging = AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                .Rows(.Row).HeightDisplay = 20
                '---------------  customer name
                DetNam = "Smith ID : " & Trim(TxtCusID.Text & "")
                ' The fixed "Smith ID : " prefix means this text is never blank, so this row is
                ' always added, even when TxtCusID is empty.
                If Trim(DetNam) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    For coli = 0 To .Cols.Count - 1
                        .Item(.Row, coli) = DetNam
                    Next
                    .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 20
                End If
                ' The customer name banner uses S5 and a 30-pixel row like the company banner. The
                ' line at 264 then shows the cell number that the lookup put in TxtCell.
                DetNam = Trim(CustName)
                If Trim(DetNam) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    For coli = 0 To .Cols.Count - 1
                        .Item(.Row, coli) = DetNam
                        .SetCellStyle(.Row, coli, S5)
                    Next
                    .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 30
                End If
                DetNam = Trim(TxtCell.Text)
                If Trim(DetNam) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    For coli = 0 To .Cols.Count - 1
                        .Item(.Row, coli) = DetNam
                    Next
                    .Cols(1).TextAlign = TextAlignEnum.LeftCenter
                    .AllowMerging = AllowMergingEnum.Free
                    .Rows(.Row).AllowMerging = True
                    .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
                    .Rows(.Row).HeightDisplay = 20
                End If
                '----------------   end
                .Rows.Count = .Rows.Count + 1
                ' Column header row. Columns 0, 1, 4, 11 and 13 to 18 are hidden but still carry,
                ' for each entry row: RefNo, YearControl, bill number, counter-party name, the
                ' heading marker "H", cheque number and date, branch, entry point and customer
                ' code. Only date, number, metal, particulars, the two amount columns, the two
                ' weight columns and remarks are visible.
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "RefNo"
                .Cols(0).Visible = False
                .Item(.Row, 1) = "YearControl"
                .Cols(1).Visible = False
                .Item(.Row, 2) = "BillDate"
                .Cols(2).Width = 100
                .Item(.Row, 3) = "BillNo"
                .Cols(3).Width = 100
                .Item(.Row, 4) = "BillNoS"
                .Cols(4).Visible = False
                .Item(.Row, 5) = "Metal" : .Cols(5).Width = 100
                .Item(.Row, 6) = "Particulars"
                .Cols(6).Width = 200
                .Item(.Row, 7) = "Debit"
                .Cols(7).Width = 125
                .Item(.Row, 8) = "Credit"
                .Cols(8).Width = 125
                .Item(.Row, 9) = "Debit Wt"
                .Cols(9).Width = 125
                .Item(.Row, 10) = "Credit Wt"
                .Cols(10).Width = 125
                .Item(.Row, 11) = "CusName"
                .Item(.Row, 12) = "Remarks"
                .Cols(12).Width = 200
                ' Remarks wrap inside their 200-pixel column. AutoSizeRow on each entry row then
                ' raises the row height to fit the wrapped text.
                .Cols(12).StyleDisplay.WordWrap = True
                .Item(.Row, 13) = ""
                .Item(.Row, 14) = "ChqNo"
                .Item(.Row, 15) = "ChqDate"
                .Item(.Row, 16) = "Branch"
                .Item(.Row, 17) = "Entry"
                .Item(.Row, 18) = "CusCode"
                .Cols(17).Visible = False
                .Cols(18).Visible = False
                .Cols(11).Visible = False
                .Cols(13).Visible = False
                .Cols(14).Visible = False
                .Cols(15).Visible = False
                .Cols(16).Visible = False

                ' Free merging also applies to the header row, so adjacent header cells with equal
                ' text would merge; the captions here are all different.
                .AllowMerging = AllowMergingEnum.Free
                .Rows(.Row).AllowMerging = True
                .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter

                For coli = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, coli, S1)
                Next
                ' The header row gets the bordered row style on top of the bold S1 cell style set
                ' just above.
                .Rows(.Row).Style = sBor1
                .Rows(.Row).HeightDisplay = 30
                ' Fixing every row drawn so far keeps the banners and the column header on screen
                ' while the entry rows scroll beneath them.
                .Rows.Fixed = .Rows.Count
                '------------------------------------
                Dim TipNar As String = "", Amtfld As String = ""
                ' Overall period totals across all customers. CurRamt and CurRWt sum positive
                ' amounts and weights, and CurIAmt and CurIWt sum the negative ones as positive
                ' numbers. Together with the opening totals held in the TxtOp boxes, they give the
                ' final BALANCE row.
                Dim CurRWt As Double = 0, CurIWt As Double = 0, CurRamt As Double = 0, CurIAmt As Double = 0

                Dim GSub As String = ""
                Dim sno As Integer = 0
                Dim SubMetCode As String = ""
                ' SubMetCode filters the tables aliased D. Condstr filters the inner DPurchaseL
                ' query, which uses bare column names. Both receive the same branch list and the
                ' same customer-category limit.
                Dim Condstr As String = ""
                If CboBranch.CheckedItems.Count = 0 Then
                    For ii = 0 To CboBranch.Items.Count - 1
                        CboBranch.Items(ii).Checked = True
                    Next ii
                End If
                ' Each branch item text carries its numeric code after a backtick. Mid from just
                ' past the backtick isolates that code and Val converts it. For an item "North`7",
                ' InStr gives 6 and Mid from 7 yields "7". With no backtick, InStr returns 0 and
                ' the whole text goes to Val. Items whose code is not positive are skipped.
                For i = 0 To CboBranch.Items.Count - 1
                    If CboBranch.Items(i).Checked = True Then
                        ' Two ticked items with codes 7 and 9 build " and D.branch in(7,9" here.
                        ' The closing bracket is added after the loop.
                        If Val(Trim(Mid(CboBranch.Items(i).Text, InStr(Trim(CboBranch.Items(i).Text), "`") + 1))) > 0 Then
                            If Trim(SubMetCode) = "" Then
                                SubMetCode = " and D.branch in(" & Val(Trim(Mid(CboBranch.Items(i).Text, InStr(Trim(CboBranch.Items(i).Text), "`") + 1))) & ""
                                Condstr = " and branch in(" & Val(Trim(Mid(CboBranch.Items(i).Text, InStr(Trim(CboBranch.Items(i).Text), "`") + 1))) & ""
                            Else
                                SubMetCode = SubMetCode & "," & Val(Trim(Mid(CboBranch.Items(i).Text, InStr(Trim(CboBranch.Items(i).Text), "`") + 1))) & ""
                                Condstr = Condstr & "," & Val(Trim(Mid(CboBranch.Items(i).Text, InStr(Trim(CboBranch.Items(i).Text), "`") + 1))) & ""
                            End If
                        End If
                    End If
                Next
                ' When no ticked item yields a positive code, both strings compare Branch with one
                ' fixed value instead of an IN list, which keeps the appended SQL well formed.
                ' Otherwise the list is closed with ")".
                If Trim(SubMetCode) = "" Then
                    SubMetCode = " and D.Branch=99999999999999 " : Condstr = " and Branch=99999999999999 "
                Else
                    SubMetCode = SubMetCode & ") " : Condstr = Condstr & ") "
                End If
                ' Every query part is further limited to customers in MAINDB's Customer table that
                ' are not flagged deleted and whose Category contains SMITH, VENDOR or DEALER.
                ' This matches the lookup rule used for TxtCusID.
                SubMetCode = SubMetCode & " and D.CusCode in(select cuscode from " & MAINDB & ".Dbo.Customer A where isnull(A.de,'')<>'Y' and (isnull(A.Category,'') like '%SMITH%' or isnull(A.Category,'') like '%VENDOR%' or isnull(A.Category,'') like '%DEALER%')) "
                Condstr = Condstr & " and CusCode in(select cuscode from " & MAINDB & ".Dbo.Customer A where isnull(A.de,'')<>'Y' and (isnull(A.Category,'') like '%SMITH%' or isnull(A.Category,'') like '%VENDOR%' or isnull(A.Category,'') like '%DEALER%')) "

                If InStr(temporary, ",") > 0 Then If Mid(Trim(temporary), Len(Trim(temporary)), 1) = "," Then temporary = Mid(Trim(temporary), 1, Len(Trim(temporary)) - 1)

                GfMessage = ""
                ' GfMessage becomes a table prefix for a second database, built from three parts.
                ' The first is the server name from ESTIMATESERVER in brackets. The second is the
                ' ESTIMATECODE text. The third is the last four characters of TRANDB followed by
                ' ".Dbo.". It stays empty when either parameter is blank.
                If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
                    GfMessage = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
                    If Trim(GfMessage) <> "" Then
                        GfMessage = "[" & conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & GfMessage
                        ' Mid from Len - 3 takes the last four characters. With TRANDB "ABCD1234"
                        ' and code "EST", the prefix reads "[server].EST1234.Dbo.".
                        GfMessage = GfMessage & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."

                    End If
                End If
                ' When exactly one branch is ticked and it is the DefaultBranch, the prefix is
                ' dropped. Only the local tables are then read.
                If CboBranch.CheckedItems.Count = 1 Then
                    For i = 0 To CboBranch.Items.Count - 1
                        If CboBranch.Items(i).Checked = True Then
                            If Val(Trim(Mid(CboBranch.Items(i).Text, InStr(Trim(CboBranch.Items(i).Text), "`") + 1))) > 0 Then
                                If Val(Trim(Mid(CboBranch.Items(i).Text, InStr(Trim(CboBranch.Items(i).Text), "`") + 1))) = Val(DefaultBranch) Then GfMessage = ""
                            End If
                        End If
                    Next
                End If
                ' arrtabl holds the table prefix for each pass. Slot 0 is empty, so table names
                ' resolve in the connection's own database; slot 1 holds the GfMessage prefix.
                ' tokk is 0 or 1, so only the first two slots are ever used.
                Dim arrtabl(100) As String
                Dim tokk As Integer = 0
                Dim Cu As Integer

                If Trim(GfMessage) <> "" Then
                    tokk = 1
                End If
                GSub = ""
                For Cu = 0 To tokk
                    arrtabl(Cu) = ""
                    If Cu = 1 Then arrtabl(Cu) = GfMessage
                    If Trim(GSub) <> "" Then GSub = GSub & " union all "

                    ' First opening part: DPurchase entries dated before the from-date, summed per
                    ' metal and customer. Sno 0 marks opening rows, Rdate is fixed at the
                    ' from-date and branch is 0. Amount sign depends on ConvertString. With none,
                    ' a receipt (RecIss 'R') counts positive and anything else negative. 'WR'
                    ' reverses this, so 'I' is positive. 'WC' follows the receipt rule, and any
                    ' other value adds 0.
                    GSub = GSub & " select Null Entrypoint,Null ChqNo,Null ChqDate,isnull(D.Metal,'') Metal,'Opening Balance' Remarks,"
                    ' CusName comes from MAINDB's Customer table by code, so the name shown is the
                    ' master record's name, not the ledger's.
                    GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,0 Branch,'' IssBranch,"
                    GSub = GSub & "'' ProName,'Opening Balance' SubProName,'' CString,sum(case isnull(ConvertString,'') when '' "
                    GSub = GSub & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
                    GSub = GSub & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
                    GSub = GSub & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
                    GSub = GSub & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
                    ' Weight counts only for ConvertString 'WC', 'WR' or 'CW'. A receipt adds
                    ' PureWeight unchanged. Any other entry subtracts PureWeight divided by the
                    ' ledger purity as a fraction, rounded to 3 places, with a missing purity
                    ' taken as 100. For PureWeight 9.160 at purity 91.6, that is 9.160 / 0.916 =
                    ' 10.000, entered as -10.000.
                    GSub = GSub & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                    GSub = GSub & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                    GSub = GSub & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight "
                    ' Only the first SELECT of the first pass carries INTO. In SQL Server this
                    ' creates SKSmithLed plus Node_ID in RepTranDB from the whole UNION ALL
                    ' result, with column names and types taken from this SELECT. Every later
                    ' block must therefore list its columns in the same order.
                    GSub = GSub & IIf(Cu = 0, " into  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " ", "") & " from " & arrtabl(Cu) & "DPurchase D inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode "
                    ' Deleted rows are always left out. Settled rows are left out unless ChkSettle
                    ' is ticked.
                    GSub = GSub & " where Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' " & IIf(ChkSettle.Checked = True, "", " and isnull(D.Settlement,'')<>'Y' ")
                    GSub = GSub & SubMetCode
                    If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                        ' As in the period sections, this filter is left out when the ledger
                        ' text is blank. The party code is whatever follows the backtick in
                        ' SelectedValue.
                        GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                    End If
                    ' The metal filter maps the chosen metal name to one MetalCode through
                    ' MAINDB's Metal table. An empty metal choice adds no filter.
                    If Trim(CboMetal.Text) <> "" Then
                        GSub = GSub & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
                    End If
                    If Trim(CboTranType.Text) <> "" Then
                        ' The transaction type is the text after the backtick in CboTranType,
                        ' quoted as a literal; "Purchase`PU" gives 'PU'.
                        GSub = GSub & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
                    End If
                    If Trim(temporary) <> "" Then
                        GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                    End If
                    ' Grouping by metal and customer yields one opening row per metal per customer
                    ' from this table.
                    GSub = GSub & " group by isnull(d.metal,''),a.cuscode,d.cuscode,a.cusname "
                    ' With ChkSettle clear, an extra opening part is read from DPurchaseL up to
                    ' the to-date. The inner query groups DPurchaseL by customer, branch,
                    ' transaction type and metal, taking the highest RDate, RecIssNo, RefNo and
                    ' YearControl of each group. Because each maximum is taken on its own, a row
                    ' is joined only if it holds all three of RecIssNo, RefNo and YearControl. If
                    ' those maxima sit on different rows, the group adds nothing.
                    If ChkSettle.Checked = False Then
                        GSub = GSub & " union all select Null EntryPoint,Null ChqNo,Null ChqDate,isnull(D.Metal,'') Metal,'Opening Balance' Remarks,"
                        GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,0 branch,'' IssBranch,"
                        GSub = GSub & "'' ProName,'Opening Balance' SubProName,'' CString,sum(case isnull(ConvertString,'') when '' "
                        GSub = GSub & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
                        GSub = GSub & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
                        GSub = GSub & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
                        GSub = GSub & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
                        GSub = GSub & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                        GSub = GSub & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                        GSub = GSub & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight from "
                        ' The inner query repeats the ledger, metal, type and project filters, so
                        ' the chosen maxima come only from rows the outer query would also accept.
                        GSub = GSub & arrtabl(Cu) & "DPurchaseL D inner join (Select max(RDate) Rdate,CusCode,max(RecIssno) RecIssNo,max(RefNo) RefNo,max(YearControl) YearControl,Branch,Trantype,metal from "
                        GSub = GSub & arrtabl(Cu) & "DpurchaseL D where Rdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                        GSub = GSub & Condstr
                        If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                            GSub = GSub & " and cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                        End If
                        If Trim(CboMetal.Text) <> "" Then
                            GSub = GSub & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
                        End If
                        If Trim(CboTranType.Text) <> "" Then
                            GSub = GSub & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
                        End If
                        If Trim(temporary) <> "" Then
                            GSub = GSub & " and projectcode in(" & Trim(temporary) & ") "
                        End If
                        ' Every join key is wrapped in isnull, so null values on both sides still
                        ' match, for example a null branch against a null branch.
                        GSub = GSub & " group by cuscode,branch,trantype,metal) L on isnull(L.RecIssno,0)=isnull(D.RecIssno,0) and isnull(L.RefNo,0)=isnull(D.RefNo,0) and isnull(L.YearControl,'')=isnull(D.YearControl,'') and isnull(L.Branch,0)=isnull(D.Branch,0) "
                        GSub = GSub & "and isnull(L.Trantype,'')=isnull(D.Trantype,'') and isnull(L.CusCode,0)=isnull(D.Cuscode,0) and isnull(L.Metal,'')=isnull(D.Metal,'') inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode "
                        ' This part is limited by the to-date rather than the from-date. Its rows
                        ' still carry Sno 0 and the from-date, so the display step counts them as
                        ' opening figures.
                        GSub = GSub & " where d.Rdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(d.de,'')<>'Y' " & IIf(ChkSettle.Checked = True, "", " and isnull(D.Settlement,'')<>'Y' ")
                        GSub = GSub & SubMetCode
                        If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                            GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                        End If
                        If Trim(CboMetal.Text) <> "" Then
                            GSub = GSub & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
                        End If
                        If Trim(CboTranType.Text) <> "" Then
                            GSub = GSub & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
                        End If
                        If Trim(temporary) <> "" Then
                            GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                        End If
                        GSub = GSub & " group by isnull(d.metal,''),a.cuscode,d.cuscode,a.cusname "
                    End If
                    ' Rows from OpeningBal have no date limit. They are grouped by their own RDate
                    ' and branch as well, so each stored opening date and branch keeps its own
                    ' row.
                    GSub = GSub & " Union All "
                    GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,isnull(d.metal,'') Metal,'Opening Balance' Remarks,"
                    ' Unlike the other opening parts, these rows keep their stored Rdate and
                    ' branch, which the ChkWOReconsilation choice later either preserves or
                    ' merges.
                    GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,0 as Sno,Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,isnull(D.Branch,0) Branch,'' IssBranch,"
                    GSub = GSub & "'' ProName,'Opening Balance' SubProName,'' CString,sum(case isnull(ConvertString,'') when '' "
                    GSub = GSub & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
                    GSub = GSub & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
                    GSub = GSub & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
                    GSub = GSub & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
                    GSub = GSub & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                    GSub = GSub & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                    ' Here a ConvertString outside 'WC', 'WR' and 'CW' still adds weight by the
                    ' receipt rule, where the other parts count such rows as 0 weight.
                    GSub = GSub & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) End) Weight from "
                    GSub = GSub & arrtabl(Cu) & "OpeningBal D inner join "
                    GSub = GSub & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode "
                    ' Rows with a zero or missing customer code are left out of this part.
                    GSub = GSub & " where isnull(d.Cuscode,0)<>0 " & " and isnull(d.de,'')<>'Y' " & IIf(ChkSettle.Checked = True, "", " and isnull(D.Settlement,'')<>'Y' ")
                    GSub = GSub & SubMetCode
                    If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                        GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                    End If
                    If Trim(CboMetal.Text) <> "" Then
                        GSub = GSub & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
                    End If
                    If Trim(CboTranType.Text) <> "" Then
                        GSub = GSub & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
                    End If
                    If Trim(temporary) <> "" Then
                        GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                    End If
                    GSub = GSub & " group by isnull(d.metal,''),a.cuscode,d.cuscode,a.cusname,D.RDate,isnull(D.Branch,0) "
                    ' Collection entries before the from-date, summed per customer with a blank
                    ' metal. No metal filter is applied to this table, so a metal choice does not
                    ' narrow collections.
                    GSub = GSub & " Union All "
                    GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                    GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,'' BillNo,'' yearcontrol,'' RecIssNo,0 Branch,'' IssBranch,"
                    GSub = GSub & "'' ProName,'Opening Balance' SubProName,'' CString,sum(case isnull(ConvertString,'') when '' "
                    GSub = GSub & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
                    GSub = GSub & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
                    GSub = GSub & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
                    GSub = GSub & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
                    GSub = GSub & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                    GSub = GSub & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                    GSub = GSub & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight from "
                    ' Collections carry amounts and, for the converted kinds, weights by the same
                    ' sign rules as purchases.
                    GSub = GSub & arrtabl(Cu) & "Collection D inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode "
                    GSub = GSub & " where Rdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & IIf(ChkSettle.Checked = True, "", " and isnull(D.Settlement,'')<>'Y' ")
                    GSub = GSub & SubMetCode
                    If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                        GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                    End If
                    If Trim(CboTranType.Text) <> "" Then
                        GSub = GSub & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
                    End If
                    If Trim(temporary) <> "" Then
                        GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                    End If
                    GSub = GSub & " group by a.cuscode,d.cuscode,a.cusname "
                    If LoanAllow = True Then
                        GSub = GSub & " union all "
                        GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                        GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                        GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                        GSub = GSub & "0 Weight "
                        ' Loan rows are summed per customer with receipts positive and everything
                        ' else negative. They keep the branch and category limits of SubMetCode.
                        GSub = GSub & " from " & arrtabl(Cu) & "LoanTran D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                        GSub = GSub & SubMetCode
                        If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                            GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                        End If
                        If Trim(temporary) <> "" Then
                            GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                        End If
                        GSub = GSub & " group by a.cuscode,d.cuscode,a.cusname"
                    End If
                    If UCase(Trim(compcode)) <> "KGL12" Then
                        If SavingsAllow = True Then
                            GSub = GSub & " union all "
                            GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                            GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                            GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                            GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Weight,0) else -isnull(Weight,0) end)),0) Weight "
                            ' Only savings entries with project code 1 are read, both here and in
                            ' the period savings part.
                            GSub = GSub & " from " & arrtabl(Cu) & "SavTran D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where isnull(D.Projectcode,0)=1 and Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                            GSub = GSub & SubMetCode
                            If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                                GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                            End If
                            If Trim(temporary) <> "" Then
                                GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                            End If
                            GSub = GSub & " group by a.cuscode,d.cuscode,a.cusname"
                        End If
                        If FinanceAllow = True Then
                            GSub = GSub & " union all "
                            GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                            GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                            GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                            GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Weight,0) else -isnull(Weight,0) end)),0) Weight "
                            GSub = GSub & " from " & arrtabl(Cu) & "FinanceTran D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                            GSub = GSub & SubMetCode
                            If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                                GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                            End If
                            If Trim(temporary) <> "" Then
                                GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                            End If
                            GSub = GSub & " group by a.cuscode,d.cuscode,a.cusname"
                        End If
                    End If
                    If DepositAllow = True Then
                        GSub = GSub & " union all "
                        GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                        GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                        GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                        GSub = GSub & "0 from " & arrtabl(Cu) & "DepositTran D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                        GSub = GSub & SubMetCode
                        If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                            GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                        End If
                        If Trim(temporary) <> "" Then
                            GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                        End If
                        GSub = GSub & " group by a.cuscode,d.cuscode,a.cusname"
                    End If
                    ' CusSav takes the SAVINGSCODE parameter and stays 0 when compcode is "KGL12".
                    ' The ledger tables whose names end in L are read below for such configured
                    ' codes.
                    Dim Cusdeposit As Double = 0, CusSav As Double = 0
                    If UCase(Trim(compcode)) <> "KGL12" Then
                        CusSav = Val(conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
                    End If
                    ' With ledger "ALL", the savings, finance, deposit and loan ledger tables each
                    ' add one opening row for their configured code. SAVINGSCODE applies to
                    ' SavTranL and FinanceTranL, DEPOSITCODE to DepositTranL and LOANCODE to
                    ' LoanTranL.
                    If Trim(CmbLedger.Text) = "ALL" Then
                        If UCase(Trim(compcode)) <> "KGL12" Then
                            If SavingsAllow = True Then
                                GSub = GSub & " union all "
                                GSub = GSub & "select Null EntryPoint,ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                                GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                                GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                                GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Weight,0) else -isnull(Weight,0) end)),0) Weight "
                                GSub = GSub & " from " & arrtabl(Cu) & "SavTranL D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where isnull(D.Projectcode,0)=1 and Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                                GSub = GSub & SubMetCode
                                If Trim(temporary) <> "" Then
                                    GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                                End If
                                GSub = GSub & " and d.cuscode=" & CusSav & " group by a.cuscode,d.cuscode,a.cusname"
                            End If
                            If FinanceAllow = True Then
                                GSub = GSub & " union all "
                                GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                                GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                                GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                                GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Weight,0) else -isnull(Weight,0) end)),0) Weight "
                                GSub = GSub & " from " & arrtabl(Cu) & "FinanceTranL D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                                GSub = GSub & SubMetCode
                                If Trim(temporary) <> "" Then
                                    GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                                End If
                                GSub = GSub & " and d.cuscode=" & CusSav & " group by a.cuscode,d.cuscode,a.cusname"
                            End If
                        End If

                        ' Cusdeposit is reused: it holds the deposit code for the DepositTranL
                        ' part, then the loan code for the LoanTranL part.
                        Cusdeposit = Val(conset.SKPARAMCONTROL("DEPOSITCODE", "ParamLong"))
                        If DepositAllow = True Then
                            GSub = GSub & " union all "
                            GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                            GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                            GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                            GSub = GSub & "0 Weight from " & arrtabl(Cu) & "DepositTranL D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                            GSub = GSub & SubMetCode
                            If Trim(temporary) <> "" Then
                                GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                            End If
                            GSub = GSub & " and d.cuscode=" & Cusdeposit & " group by a.cuscode,d.cuscode,a.cusname"
                        End If
                        If LoanAllow = True Then
                            Cusdeposit = Val(conset.SKPARAMCONTROL("LOANCODE", "ParamLong"))
                            GSub = GSub & " union all "
                            GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                            GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                            GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                            GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Weight,0) else -isnull(Weight,0) end)),0) Weight "
                            GSub = GSub & " from " & arrtabl(Cu) & "LoanTranL D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                            GSub = GSub & SubMetCode
                            If Trim(temporary) <> "" Then
                                GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                            End If
                            GSub = GSub & " and d.cuscode=" & Cusdeposit & " group by a.cuscode,d.cuscode,a.cusname"
                        End If
                    Else
                        ' With one ledger chosen, only the ledger table whose configured code
                        ' equals the chosen code is added. A SAVINGSCODE match adds savings and
                        ' finance. Otherwise a LOANCODE match adds loan, and otherwise a
                        ' DEPOSITCODE match adds deposit. When the code matches none of them, no
                        ' ledger-table part is added.
                        If Val(CusSav) = Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) Then
                            If UCase(Trim(compcode)) <> "KGL12" Then
                                If SavingsAllow = True Then
                                    GSub = GSub & " union all "
                                    GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                                    GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                                    GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                                    GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Weight,0) else -isnull(Weight,0) end)),0) Weight "
                                    GSub = GSub & " from " & arrtabl(Cu) & "SavTranL D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where isnull(D.Projectcode,0)=1 and Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                                    GSub = GSub & SubMetCode
                                    If Trim(CmbLedger.Text) <> "ALL" Then
                                        GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                                    End If
                                    If Trim(temporary) <> "" Then
                                        GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                                    End If
                                    GSub = GSub & " group by a.cuscode,d.cuscode,a.cusname"
                                End If
                                If FinanceAllow = True Then
                                    GSub = GSub & " union all "
                                    GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                                    GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                                    GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                                    GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Weight,0) else -isnull(Weight,0) end)),0) Weight "
                                    GSub = GSub & " from " & arrtabl(Cu) & "FinanceTranL D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                                    GSub = GSub & SubMetCode
                                    If Trim(CmbLedger.Text) <> "ALL" Then
                                        GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                                    End If
                                    If Trim(temporary) <> "" Then
                                        GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                                    End If
                                    GSub = GSub & " group by a.cuscode,d.cuscode,a.cusname"
                                End If
                            End If
                        Else
                            ' The LOANCODE parameter is read again for each comparison, so this
                            ' test always uses the current parameter value.
                            If Val(conset.SKPARAMCONTROL("LOANCODE", "ParamLong")) = Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) Then
                                If LoanAllow = True Then
                                    Cusdeposit = Val(conset.SKPARAMCONTROL("LOANCODE", "ParamLong"))
                                    GSub = GSub & " union all "
                                    GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                                    GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                                    GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                                    GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Weight,0) else -isnull(Weight,0) end)),0) Weight "
                                    GSub = GSub & " from " & arrtabl(Cu) & "LoanTranL D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                                    GSub = GSub & SubMetCode
                                    If Trim(CmbLedger.Text) <> "ALL" Then
                                        GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                                    End If
                                    If Trim(temporary) <> "" Then
                                        GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                                    End If
                                    GSub = GSub & " group by a.cuscode,d.cuscode,a.cusname"
                                End If
                            Else
                                If Val(conset.SKPARAMCONTROL("DEPOSITCODE", "ParamLong")) = Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) Then
                                    If DepositAllow = True Then
                                        Cusdeposit = Val(conset.SKPARAMCONTROL("DEPOSITCODE", "ParamLong"))
                                        GSub = GSub & " union all "
                                        GSub = GSub & "select Null EntryPoint,Null ChqNo,Null ChqDate,'' Metal,'Opening Balance' Remarks,"
                                        GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.cuscode) CusName,d.cuscode,0 as Sno,'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' Rdate,0.00000 RefNo,' ' BillNo,'' yearcontrol,'' RecIssNo,'' Branch,' ' IssBranch,"
                                        GSub = GSub & "' ' ProName,'Opening Balance' SubProName,' ' CString,isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                                        GSub = GSub & "0 Weight from " & arrtabl(Cu) & "DEPOSITTranL D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode where Recdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                                        GSub = GSub & SubMetCode
                                        If Trim(CmbLedger.Text) <> "ALL" Then
                                            GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                                        End If
                                        If Trim(temporary) <> "" Then
                                            GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                                        End If
                                        GSub = GSub & " group by a.cuscode,d.cuscode,a.cusname"
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Period entries from DPurchase between the from-date and the to-date
                    ' inclusive, marked with Sno 1. Remarks join three parts, each followed by a
                    ' space and left out when blank or zero: invoice number, displayed discount,
                    ' and invoice date in SQL style 103, dd/mm/yyyy. The stored remarks come last.
                    ' InvoiceNo "A15", DiscShow 5, no InvDate and Remarks "ok" give "InvoiceNo:A15
                    ' Disc:5 ok".
                    GSub = GSub & " Union All "
                    GSub = GSub & " select isnull(EntryPoint,'') Entrypoint,ChqNo,ChqDate,isnull(d.metal,'') Metal,"
                    GSub = GSub & "(case when isnull(InvoiceNo,'')='' then '' else 'InvoiceNo:' + isnull(InvoiceNo,'') + ' ' end) "
                    GSub = GSub & "+(case when isnull(DiscShow,0)=0 then '' else 'Disc:' + cast(DiscShow as varchar(40)) + ' ' end) "
                    GSub = GSub & "+(case when isnull(InvDate,'')='' then '' else 'InvDate:' + convert (varchar(10),InvDate,103) + ' ' end) "
                    GSub = GSub & "+ isnull(Remarks,'') Remarks,"
                    ' The name shown is that of AgainstCusCode, or of CrDrCode when AgainstCusCode
                    ' is null.
                    GSub = GSub & "(select CusName from " & MAINDB & ".dbo.customer where cuscode =isnull(D.AgainstCusCode,D.CrDrCode)) CusName,d.cuscode,1 as Sno,Rdate,Refno,BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,"
                    GSub = GSub & "isnull(d.IssBranch,'') IssBranch,P.ProName,'' SubProName,isnull(ConvertString,'') CString,sum(case isnull(ConvertString,'') when '' "
                    GSub = GSub & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
                    GSub = GSub & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
                    GSub = GSub & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
                    GSub = GSub & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
                    GSub = GSub & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                    GSub = GSub & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                    GSub = GSub & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight from "
                    GSub = GSub & arrtabl(Cu) & "DPurchase D inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode "
                    ' ProName comes from MAINDB's Product table through a left join, so entries
                    ' without a matching product still appear, with a null product name.
                    GSub = GSub & " Left Outer Join " & MAINDB & ".Dbo.Product P on P.Procode=D.Procode"
                    GSub = GSub & " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & IIf(ChkSettle.Checked = True, "", " and isnull(D.Settlement,'')<>'Y' ")
                    GSub = GSub & SubMetCode
                    If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                        GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                    End If
                    If Trim(CboMetal.Text) <> "" Then
                        GSub = GSub & " and isnull(D.Metal,'') in (Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
                    End If
                    If Trim(CboTranType.Text) <> "" Then
                        GSub = GSub & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
                    End If
                    If Trim(temporary) <> "" Then
                        GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                    End If
                    ' Detail lines that share every grouped value, such as entry, counter-party,
                    ' metal, date, receipt or issue, and document keys, are summed into one row.
                    ' Lines that differ in any of them stay separate.
                    GSub = GSub & " group by isnull(D.AgainstCusCode,D.CrDrCode),ChqNo,ChqDate,AgainstCusCode,isnull(d.metal,''),Rdate,RecIss,convertString,DiscShow,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),isnull(d.IssBranch,''),P.Proname,Invoiceno,"
                    GSub = GSub & "InvDate,d.cuscode,a.cuscode,a.cusname,isnull(Remarks,''),isnull(D.Entrypoint,''),D.BillDate,D.BillNo "

                    ' The loan, deposit, savings and finance period parts share one pattern. Each
                    ' has a fixed EntryPoint label, the loan, deposit or savings number as BillNo,
                    ' and the counter-party name from Tcuscode with a text prefix. Receipts are
                    ' positive.
                    If LoanAllow = True Then
                        GSub = GSub & " Union All "
                        ' Installment text serves as the remarks of loan rows. Loan and deposit
                        ' period rows carry a weight of 0.
                        GSub = GSub & " select 'LOAN' Entrypoint,ChqNo,ChqDate,'' Metal,isnull(Installment,'') Remarks,'LOAN ' + (select CusName from " & MAINDB & ".dbo.customer where cuscode =d.Tcuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,LoanNo BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                        GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                        GSub = GSub & "0 Weight from " & arrtabl(Cu) & "LoanTran D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode "
                        GSub = GSub & " where Recdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                        GSub = GSub & SubMetCode
                        If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                            GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                        End If
                        If Trim(temporary) <> "" Then
                            GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                        End If
                        GSub = GSub & " group by ChqNo,ChqDate,TCUSCODE,LoanNo,isnull(Installment,''),Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode"
                    End If
                    If DepositAllow = True Then
                        GSub = GSub & " Union All "
                        GSub = GSub & " select 'DEPOSIT' Entrypoint,ChqNo,ChqDate,'' Metal,' ' Remarks,'DEPOSIT ' + (select CusName from " & MAINDB & ".dbo.customer where cuscode =d.Tcuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,DepositNo BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                        GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                        GSub = GSub & "0 Weight from " & arrtabl(Cu) & "DepositTran D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode "
                        GSub = GSub & " where Recdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                        GSub = GSub & SubMetCode
                        If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                            GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                        End If
                        If Trim(temporary) <> "" Then
                            GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                        End If
                        GSub = GSub & " group by ChqNo,ChqDate,TCUSCODE,DepositNo,Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode"
                    End If
                    If UCase(Trim(compcode)) <> "KGL12" Then
                        If SavingsAllow = True Then
                            GSub = GSub & " Union All "
                            ' Savings period rows keep the project-code-1 limit and carry signed
                            ' weights as well as amounts.
                            GSub = GSub & " select 'SAVINGS' Entrypoint,ChqNo,ChqDate,'' Metal,isnull(Remarks,'') Remarks,'SAVINGS ' + (select CusName from " & MAINDB & ".dbo.customer where cuscode =d.Tcuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,SavNo BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                            GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                            GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Weight,0) else -isnull(Weight,0) end)),0) Weight from " & arrtabl(Cu) & "SavTran D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode "
                            GSub = GSub & " where isnull(D.Projectcode,0)=1 and Recdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                            GSub = GSub & SubMetCode
                            If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                                GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                            End If
                            If Trim(temporary) <> "" Then
                                GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                            End If
                            GSub = GSub & " group by ChqNo,ChqDate,TCUSCODE,isnull(Remarks,''),Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode,D.SavNo"

                        End If
                        If FinanceAllow = True Then
                            GSub = GSub & " Union All "
                            GSub = GSub & " select 'FINANCE' EntryPoint,ChqNo,ChqDate,'' Metal,isnull(Remarks,'') Remarks,'SAVINGS ' + (select CusName from " & MAINDB & ".dbo.customer where cuscode =d.Tcuscode) CusName,d.cuscode,1 as Sno,Recdate Rdate,Refno,SavNo BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,'' IssBranch,'' ProName,'' SubProName,'' CString,"
                            GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)),0) Amount,"
                            GSub = GSub & "isnull((sum(case when RecIss='R' then isnull(Weight,0) else -isnull(Weight,0) end)),0) Weight from " & arrtabl(Cu) & "FinanceTran D  inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode "
                            GSub = GSub & " where Recdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' "
                            GSub = GSub & SubMetCode
                            If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                                GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                            End If
                            If Trim(temporary) <> "" Then
                                GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                            End If
                            GSub = GSub & " group by ChqNo,ChqDate,TCUSCODE,isnull(Remarks,''),Recdate,RecIss,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),d.cuscode,D.SavNo"
                        End If
                    End If
                    ' Period collections put BillNo in front of the remarks and take the name from
                    ' Tcuscode. Like the opening collection part, this part has no metal filter.
                    GSub = GSub & " Union All "
                    GSub = GSub & " select isnull(EntryPoint,'') Entrypoint,ChqNo,ChqDate,'' Metal,isnull(BillNo,'') + ' ' + isnull(Remarks,'') Remarks,(select CusName from " & MAINDB & ".dbo.customer where cuscode =d.tcuscode) CusName,d.cuscode,1 as Sno,Rdate,Refno,isnull(billno,'') BillNo,yearcontrol,RecIssNo,isnull(d.Branch,'') Branch,isnull(d.IssBranch,'') IssBranch,"
                    GSub = GSub & "'' ProName,'' SubProName,isnull(ConvertString,'') CString,sum(case isnull(ConvertString,'') when '' "
                    GSub = GSub & " then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) "
                    GSub = GSub & " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else "
                    GSub = GSub & " -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) "
                    GSub = GSub & " else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') "
                    GSub = GSub & " when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                    GSub = GSub & " end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) "
                    GSub = GSub & " end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(Pureweight,0)/(isnull(a.purity,100)/100),3) END) else 0 End) Weight from "
                    GSub = GSub & arrtabl(Cu) & "Collection D inner join " & arrtabl(Cu) & "acheadmaster a on a.cuscode=d.cuscode "
                    GSub = GSub & " where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(d.de,'')<>'Y' " & IIf(ChkSettle.Checked = True, "", " and isnull(D.Settlement,'')<>'Y' ")
                    GSub = GSub & SubMetCode
                    If Trim(CmbLedger.Text) <> "ALL" And Trim(CmbLedger.Text) <> "" Then
                        GSub = GSub & " and d.cuscode=" & Val(Trim(Mid(CmbLedger.SelectedValue, InStr(Trim(CmbLedger.SelectedValue), "`") + 1))) & " "
                    End If
                    If Trim(CboTranType.Text) <> "" Then
                        GSub = GSub & " and isnull(D.TranType,'') in ('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "') "
                    End If
                    If Trim(temporary) <> "" Then
                        GSub = GSub & " and d.projectcode in(" & Trim(temporary) & ") "
                    End If
                    ' The grouping includes Tcuscode and BillNo, so collections against different
                    ' parties or bills stay on separate rows even on the same date.
                    GSub = GSub & " group by ChqNo,ChqDate,Rdate,RecIss,convertString,Refno,yearcontrol,RecIssNo,isnull(d.Branch,''),isnull(d.IssBranch,''),Billno,d.cuscode,a.cuscode,d.tcuscode,a.cusname,isnull(Remarks,''),isnull(EntryPoint,'') "
                Next
                ' The per-node table name is handed to SKCLEAR before the build. The SELECT INTO
                ' in GSub then creates that table, which SQL Server refuses to do if a table of
                ' that name already exists. Node_ID in the name gives each node value its own
                ' table.
                SKCLEAR("SKSmithLed" & Node_ID, RepTranCon)
                ' SKCREATE runs the statement on tranCon and returns False on failure. The handler
                ' then stops with only the banners and header drawn.
                If Not (SKCREATE(GSub, tranCon)) Then
                    MsgBox("Creation Error Kindly Retry") : Exit Sub
                End If
                ' With ChkOpening clear, every Sno 0 row is deleted. The report then lists only
                ' period entries, and every opening total stays 0.
                If ChkOpening.Checked = False Then
                    If SKCREATE("Delete From  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " where isnull(Sno,0)=0 ", tranCon) Then
                    Else
                        MsgBox("Creation Error Kindly Retry") : Exit Sub
                    End If
                End If
                FileOpen(1, SKCurDir & "\InteropError.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, GSub)
                ' Weight view. All opening rows of a customer collapse into one Sno 0 row dated at
                ' their latest Rdate. Period rows are grouped by product, remarks, metal, customer
                ' and document keys, with the metal name shown as SubProName.
                If chkWeight.Checked = True Then
                    ' In this view, only rows and groups whose amount and weight are both zero are
                    ' dropped, so weight-only entries remain.
                    GSub = "select Null EntryPoint,Null BillNos,Null ChqNo,Null ChqDate,''  Metal,'' Remarks,(select Top 1 CusName From " & MAINDB & ".Dbo.Customer where Cuscode=isnull(D.CusCode,0)) CusName1,"
                    GSub = GSub & "(select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=isnull(d.CusCode,0)) CusName,isnull(CusCode,0) CusCode,0 Sno,max(Rdate) RDate,0 RefNo,'' BillNo,'' YearControl,0 RecIssNo,0 Branch,0 IssBranch,'' ProName,'' SubProName,'' CString,isnull(sum(Amount),0) Amount,"
                    GSub = GSub & "isnull(sum(Weight),0) Weight from " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " d where isnull(Sno,0)= 0 and  (isnull(amount,0) <>0 or isnull(weight,0)<>0) group by isnull(CusCode,0)"
                    GSub = GSub & " having sum(amount)<>0 or sum(weight)<>0 "
                    GSub = GSub & " union all select isnull(EntryPoint,'') EntryPoint,BillNo,ChqNo,ChqDate,'' Metal,Remarks,(select Top 1 CusName From " & MAINDB & ".Dbo.Customer where Cuscode=isnull(D.CusCode,0)) CusName1,"
                    GSub = GSub & "(select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=isnull(d.CusCode,0)) CusName,isnull(CusCode,0) CusCode,1 Sno,max(Rdate) RDate,RefNo,BillNo,YearControl,RecIssNo,Branch,0 IssBranch,ProName,"
                    GSub = GSub & "(select Top 1 MetalName from " & MAINDB & ".Dbo.Metal where Metalcode=D.Metal) SubProName,'' CString,isnull(sum(Amount),0) Amount,"
                    GSub = GSub & "isnull(sum(Weight),0) Weight from " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " d where isnull(Sno,0)<>0 and  (isnull(amount,0) <>0 or isnull(weight,0)<>0) group by ProName,Remarks,Metal,isnull(CusCode,0),Billno,ChqNo,ChqDate,RefNo,BillNo,YearControl,RecIssNo,Branch,isnull(EntryPoint,'') having sum(amount)<>0 or sum(weight)<>0 "
                    ' Sorting by customer and then Sno puts each customer's opening row ahead of
                    ' its period rows. The loop's totalling depends on that order.
                    GSub = GSub & " order by cuscode,Sno,rdate,yearcontrol,RefNo,RecIssNo,BillNo,Branch"
                ElseIf chkNil.Checked = False Then
                    ' With ChkWOReconsilation ticked, each opening date and branch stays its own
                    ' row. Otherwise a customer's opening rows merge into one with the latest date
                    ' and branch 0.
                    If ChkWOReconsilation.Checked = True Then
                        GSub = "select ChqNo,ChqDate,'' Metal,isnull(Remarks,'') Remarks,(select Top 1 CusName From " & MAINDB & ".Dbo.Customer where Cuscode=isnull(D.CusCode,0)) CusName1,isnull(CusName,'') CusName,isnull(CusCode,0) CusCode,isnull(Sno,0) Sno,"
                        GSub = GSub & "Rdate,isnull(RefNo,0) RefNo,isnull(BillNo,'') BillNo,isnull(YearControl,'') YearControl,isnull(RecIssNo,0) RecIssNo,isnull(Branch,0) Branch,isnull(IssBranch,0) IssBranch,isnull(ProName,'') ProName,isnull(SubProName,'') "
                        GSub = GSub & "SubProName,isnull(CString,'') CString,isnull(sum(Amount),0) Amount,isnull(sum(Weight),0) Weight from  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " D where isnull(amount,0) <>0 "
                        ' A customer whose receipts and issues cancel exactly is left out of this
                        ' view entirely, opening and period rows alike.
                        GSub = GSub & " and cuscode in(select cuscode from  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " group by cuscode having sum(amount)<>0 ) and isnull(Sno,0)=0 group by ChqNo,ChqDate,isnull(Remarks,''),isnull(CusName,''),"
                        GSub = GSub & "isnull(CusCode,0),isnull(Sno,0),RDate,isnull(RefNo,0),isnull(BillNo,''),isnull(YearControl,'') ,isnull(RecIssNo,0),isnull(Branch,0) ,isnull(IssBranch,0) ,isnull(ProName,'') ,isnull(SubProName,''),isnull(CString,'')  "
                    Else
                        GSub = "select ChqNo,ChqDate,'' Metal,isnull(Remarks,'') Remarks,(select Top 1 CusName From " & MAINDB & ".Dbo.Customer where Cuscode=isnull(D.CusCode,0)) CusName1,isnull(CusName,'') CusName,isnull(CusCode,0) CusCode,isnull(Sno,0) Sno,"
                        GSub = GSub & "max(Rdate) RDate,isnull(RefNo,0) RefNo,isnull(BillNo,'') BillNo,isnull(YearControl,'') YearControl,isnull(RecIssNo,0) RecIssNo,0 Branch,isnull(IssBranch,0) IssBranch,isnull(ProName,'') ProName,isnull(SubProName,'') "
                        GSub = GSub & "SubProName,isnull(CString,'') CString,isnull(sum(Amount),0) Amount,isnull(sum(Weight),0) Weight from  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " D where isnull(amount,0) <>0 "
                        GSub = GSub & " and cuscode in(select cuscode from  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " group by cuscode having sum(amount)<>0 ) and isnull(Sno,0)=0 group by ChqNo,ChqDate,isnull(Remarks,''),isnull(CusName,''),"
                        GSub = GSub & "isnull(CusCode,0),isnull(Sno,0),isnull(RefNo,0),isnull(BillNo,''),isnull(YearControl,'') ,isnull(RecIssNo,0),isnull(IssBranch,0) ,isnull(ProName,'') ,isnull(SubProName,''),isnull(CString,'')  "
                    End If
                    ' Period rows (Sno other than 0) are listed one by one without regrouping, for
                    ' the same set of customers.
                    GSub = GSub & " union all select ChqNo,ChqDate,'' Metal,isnull(Remarks,'') Remarks,(select Top 1 CusName From " & MAINDB & ".Dbo.Customer where Cuscode=isnull(D.CusCode,0)) CusName1,isnull(CusName,'') CusName,isnull(CusCode,0) CusCode,"
                    GSub = GSub & "isnull(Sno,0) Sno,Rdate,isnull(RefNo,0) RefNo,isnull(BillNo,'') BillNo,isnull(YearControl,'') YearControl,isnull(RecIssNo,0) RecIssNo,isnull(Branch,0) Branch,isnull(IssBranch,0) IssBranch,isnull(ProName,'') ProName,"
                    GSub = GSub & "isnull(SubProName,'') SubProName,isnull(CString,'') CString,isnull(Amount,0) Amount,isnull(Weight,0) Weight from  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " D where isnull(amount,0)<>0 "
                    GSub = GSub & " and cuscode in(select cuscode from  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " group by cuscode having sum(amount)<>0 ) and isnull(sno,0) not in(0) "
                    GSub = GSub & "order by cuscode,Sno,rdate,yearcontrol,RefNo,RecIssNo,BillNo,Branch"
                Else
                    ' With chkNil ticked, the customer test sums only opening rows. Customers
                    ' whose opening amount nets to non-zero get their opening rows. Period rows
                    ' with a non-zero amount are listed for every customer.
                    If ChkWOReconsilation.Checked = True Then
                        GSub = "select ChqNo,ChqDate,'' Metal,isnull(Remarks,'') Remarks,(select Top 1 CusName From " & MAINDB & ".Dbo.Customer where Cuscode=isnull(D.CusCode,0)) CusName1,isnull(CusName,'') CusName,isnull(CusCode,0) CusCode,isnull(Sno,0) Sno,"
                        GSub = GSub & "Rdate,isnull(RefNo,0) RefNo,isnull(BillNo,'') BillNo,isnull(YearControl,'') YearControl,isnull(RecIssNo,0) RecIssNo,isnull(Branch,0) Branch,isnull(IssBranch,0) IssBranch,isnull(ProName,'') ProName,isnull(SubProName,'') "
                        GSub = GSub & "SubProName,isnull(CString,'') CString,isnull(sum(Amount),0) Amount,isnull(sum(Weight),0) Weight from  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " d where isnull(amount,0) <>0 "
                        GSub = GSub & " and cuscode in(select cuscode from  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & "  where isnull(Sno,0)=0  group by cuscode having sum(amount)<>0) and isnull(Sno,0)=0 group by ChqNo,ChqDate,isnull(Remarks,''),isnull(CusName,''),isnull(CusCode,0),"
                        GSub = GSub & "isnull(Sno,0),RDate,isnull(RefNo,0),isnull(BillNo,''),isnull(YearControl,'') ,isnull(RecIssNo,0),isnull(Branch,0) ,isnull(IssBranch,0) ,isnull(ProName,'') ,isnull(SubProName,''),isnull(CString,'')  "
                    Else
                        GSub = "select ChqNo,ChqDate,'' Metal,isnull(Remarks,'') Remarks,(select Top 1 CusName From " & MAINDB & ".Dbo.Customer where Cuscode=isnull(D.CusCode,0)) CusName1,isnull(CusName,'') CusName,isnull(CusCode,0) CusCode,isnull(Sno,0) Sno,"
                        GSub = GSub & "max(Rdate) RDate,isnull(RefNo,0) RefNo,isnull(BillNo,'') BillNo,isnull(YearControl,'') YearControl,isnull(RecIssNo,0) RecIssNo,0 Branch,isnull(IssBranch,0) IssBranch,isnull(ProName,'') ProName,isnull(SubProName,'') "
                        GSub = GSub & "SubProName,isnull(CString,'') CString,isnull(sum(Amount),0) Amount,isnull(sum(Weight),0) Weight from  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " d where isnull(amount,0) <>0 "
                        GSub = GSub & " and cuscode in(select cuscode from  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & "  where isnull(Sno,0)=0  group by cuscode having sum(amount)<>0) and isnull(Sno,0)=0 group by ChqNo,ChqDate,isnull(Remarks,''),isnull(CusName,''),isnull(CusCode,0),"
                        GSub = GSub & "isnull(Sno,0),isnull(RefNo,0),isnull(BillNo,''),isnull(YearControl,'') ,isnull(RecIssNo,0),isnull(IssBranch,0) ,isnull(ProName,'') ,isnull(SubProName,''),isnull(CString,'')  "
                    End If
                    ' This period part carries no customer condition, unlike the standard view.
                    ' Every customer with a non-zero period amount appears here.
                    GSub = GSub & " union all select ChqNo,ChqDate,'' Metal,isnull(Remarks,'') Remarks,(select Top 1 CusName From " & MAINDB & ".Dbo.Customer where Cuscode=isnull(D.CusCode,0)) CusName1,isnull(CusName,'') CusName,isnull(CusCode,0) CusCode,"
                    GSub = GSub & "isnull(Sno,0) Sno,Rdate,isnull(RefNo,0) RefNo,isnull(BillNo,'') BillNo,isnull(YearControl,'') YearControl,isnull(RecIssNo,0) RecIssNo,isnull(Branch,0) Branch,isnull(IssBranch,0) IssBranch,isnull(ProName,'') ProName,"
                    GSub = GSub & "isnull(SubProName,'') SubProName,isnull(CString,'') CString,isnull(Amount,0) Amount,isnull(Weight,0) Weight from  " & RepTranDB & ".Dbo.SKSmithLed" & Node_ID & " d where isnull(amount,0) <>0  and isnull(sno,0) not in(0) "
                    GSub = GSub & "order by cuscode,Sno,rdate,yearcontrol,RefNo,RecIssNo,BillNo,Branch"
                End If
                PrintLine(1, GSub)
                ' The display reader is held in mainform.rss and read forward once. Rows arrive
                ' sorted by customer code, then Sno, so each customer forms one unbroken run, with
                ' its opening rows first, as the change checks below expect.
                mainform.rss = SKDATA(GSub, tranCon)
                ' TotMetWt and TotCusWt are the received and issued weight of the current
                ' weight-view block. They are zeroed each time the block's Total row is written.
                Dim CurRec As Integer = 0
                Dim TotMetWt As Double, TotCusWt As Double
                CurRWt = 0 : CurIWt = 0 : CurRamt = 0 : CurIAmt = 0 : TotMetWt = 0 : TotCusWt = 0

                ' The opening boxes are cleared because they double as running opening totals:
                ' each opening row adds to Val of the box text and writes the sum back.
                TxtOpIAmt.Text = ""
                TxtOpIwt.Text = ""
                TxtOpRAmt.Text = ""
                TxtOpRWt.Text = ""

                ' Clearing the period boxes leaves them blank if the reader returns no rows. They
                ' are filled after the loop.
                TxtCurIAmt.Text = ""
                TxtCurIWt.Text = ""
                TxtCurRAmt.Text = ""
                TxtCurRWt.Text = ""

                Dim GrdSubName As String = ""
                CurRec = .Rows.Count
                Do While mainform.rss.Read
                    ' Weight-view block change. The weight query returns a blank Metal on every
                    ' row, so a new block opens when the customer code changes. Before the new
                    ' heading, a Total row shows the finished block's issued weight in Debit Wt
                    ' and received weight in Credit Wt.
                    If chkWeight.Checked = True Then
                        If UCase(Trim(GrdSubName)) <> UCase(Trim(IIf(mainform.rss("Metal") & "" = "", "", Trim(mainform.rss("Metal") & "")))) Or CusCDeposit <> Val(IIf(mainform.rss("cuscode") & "" = "", "", Val(mainform.rss("cuscode")))) Then
                            If Val(TotMetWt) <> 0 Or TotCusWt <> 0 Then
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                .Item(.Row, 0) = IIf(mainform.rss("Metal") & "" = "", "", Trim(mainform.rss("Metal") & ""))
                                .Item(.Row, 2) = " Total "
                                .Item(.Row, 9) = IIf(Val(TotCusWt) = 0, "", Format(Val(TotCusWt), "0.000"))
                                .Item(.Row, 10) = IIf(Val(TotMetWt) = 0, "", Format(Val(TotMetWt), "0.000"))
                                CurRec = CurRec + 1
                                ' The Balance row puts the difference on the larger side. Received
                                ' 12.500 and issued 10.000 show 2.500 under Credit Wt; the reverse
                                ' shows 2.500 under Debit Wt.
                                If Val(TotMetWt) - TotCusWt <> 0 Then
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = IIf(mainform.rss("Metal") & "" = "", "", Trim(mainform.rss("Metal") & ""))
                                    .Item(.Row, 2) = " Balance "
                                    If Val(TotMetWt) - Val(TotCusWt) > 0 Then
                                        .Item(.Row, 9) = ""
                                        .Item(.Row, 10) = Format(Val(TotMetWt) - Val(TotCusWt), "0.000")
                                    Else
                                        .Item(.Row, 9) = Format(Val(Val(TotMetWt) - Val(TotCusWt)) * -1, "0.000")
                                        .Item(.Row, 10) = ""
                                    End If
                                    CurRec = CurRec + 1
                                End If
                                TotMetWt = 0 : TotCusWt = 0
                            End If

                            ' The heading row carries the metal text in column 2 and "H" in hidden
                            ' column 13, which marks it as a heading, not an entry.
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = IIf(mainform.rss("Metal") & "" = "", "", Trim(mainform.rss("Metal") & ""))
                            GrdSubName = UCase(Trim(IIf(mainform.rss("Metal") & "" = "", "", Trim(mainform.rss("Metal") & ""))))
                            .Item(.Row, 2) = GrdSubName
                            .Item(.Row, 13) = "H"
                        End If
                    End If

                    ' Customer change. When the code differs from the one held in CusCDeposit, the
                    ' finished customer's summary rows are written before any row of the new
                    ' customer. On the first record all totals are still 0, so at most a heading
                    ' is written.
                    If CusCDeposit <> Val(IIf(mainform.rss("cuscode") & "" = "", "", Val(mainform.rss("cuscode")))) Then
                        ' Gross weight rows for the finished customer: issued weight (TotCusGWt)
                        ' in Debit Wt and received weight (CusTotGWt) in Credit Wt, then a Balance
                        ' row on the larger side when they differ.
                        If Val(CusTotGWt) <> 0 Or TotCusGWt <> 0 Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = GrdSubName
                            .Item(.Row, 2) = " Total "
                            .Item(.Row, 9) = IIf(Val(TotCusGWt) = 0, "", Format(Val(TotCusGWt), "0.000"))
                            .Item(.Row, 10) = IIf(Val(CusTotGWt) = 0, "", Format(Val(CusTotGWt), "0.000"))
                            If Val(CusTotGWt) - TotCusGWt <> 0 Then
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                .Item(.Row, 0) = GrdSubName
                                .Item(.Row, 2) = " Balance "
                                If Val(CusTotGWt) - Val(TotCusGWt) > 0 Then
                                    .Item(.Row, 9) = ""
                                    .Item(.Row, 10) = Format(Val(CusTotGWt) - Val(TotCusGWt), "0.000")
                                Else
                                    .Item(.Row, 9) = Format(Val(Val(CusTotGWt) - Val(TotCusGWt)) * -1, "0.000")
                                    .Item(.Row, 10) = ""
                                End If
                            End If
                            CusTotGWt = 0 : TotCusGWt = 0
                        End If
                        ' IIam and RRam are zeroed first, so a customer whose balance is nil
                        ' leaves both blank and gets no Total row.
                        IIam = 0 : IIwt = 0 : RRam = 0 : RRwt = 0

                        ' Closing amount = period receipts + opening receipts − (period issues +
                        ' opening issues). The test uses the two-decimal text, so a difference
                        ' under 0.005 counts as settled. Receipts 1500 against issues 2200 put
                        ' 700.00 in IIam (Debit); the reverse puts 700.00 in RRam (Credit).
                        If Format(Val(CusTotRamt + Val(TotCRamt)) - (Val(CusTotIamt + Val(TotCIamt))), "0.00") <> "0.00" Then
                            If Val(CusTotRamt + Val(TotCRamt)) - (Val(CusTotIamt + Val(TotCIamt))) > 0 Then RRam = Format(Val(CusTotRamt + Val(TotCRamt)) - (Val(CusTotIamt + Val(TotCIamt))), "0.00")
                            If Val(CusTotRamt + Val(TotCRamt)) - (Val(CusTotIamt + Val(TotCIamt))) < 0 Then IIam = Format((Val(CusTotRamt + Val(TotCRamt)) - (Val(CusTotIamt + Val(TotCIamt)))) * -1, "0.00")
                        End If

                        ' The weight balance boxes here use the running totals of all customers
                        ' read so far, not this customer alone. They are cleared and rebuilt after
                        ' the loop from the final totals.
                        If Format(Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))), "0.00") <> "0.00" Then
                            If Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))) > 0 Then
                                TxtBalRWt.Text = Format(Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))), "0.000")
                            End If
                            If Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))) < 0 Then
                                TxtBalIWt.Text = Format((Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text)))) * -1, "0.000")
                            End If
                        End If
                        CurTotIAmt = 0 : CurTotIWt = 0 : CurToTRamt = 0 : CurToTRWt = 0
                        ttCIA = 0 : ttCRA = 0 : ttCIW = 0 : ttCRW = 0
                        XTotIAmt = 0 : XToTRamt = 0 : XTotIWt = 0 : XToTRWt = 0
                        ' The Current Total row shows this customer's period issues under Debit
                        ' and receipts under Credit, amounts to two decimals and weights to three.
                        ' It is skipped when all four are zero.
                        If Val(CusTotRamt) > 0 Then CurToTRamt = Format(Val(CusTotRamt), "0.00")
                        If Val(CusTotIamt) > 0 Then CurTotIAmt = Format(Val(CusTotIamt), "0.00")
                        If Val(CusTotRWt) > 0 Then CurToTRWt = Format(Val(CusTotRWt), "0.000")
                        If Val(CusTotIwt) > 0 Then CurTotIWt = Format(Val(CusTotIwt), "0.000")
                        If Val(CurTotIAmt) <> 0 Or Val(CurTotIWt) <> 0 Or Val(CurToTRamt) <> 0 Or Val(CurToTRWt) <> 0 Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "Current Total"
                            .Item(.Row, 2) = " Total "
                            .Item(.Row, 7) = Trim(CurTotIAmt)
                            .Item(.Row, 8) = Trim(CurToTRamt)
                            .Item(.Row, 9) = Trim(CurTotIWt)
                            .Item(.Row, 10) = Trim(CurToTRWt)
                        End If
                        ' The Total row shows the customer's closing amount on one side only, from
                        ' IIam or RRam.
                        If Val(IIam) <> 0 Or Val(RRam) <> 0 Or Val(IIwt) <> 0 Or Val(RRwt) <> 0 Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "Total"
                            .Item(.Row, 2) = " Total "
                            .Item(.Row, 7) = Trim(IIam)
                            .Item(.Row, 8) = Trim(RRam)
                            .Item(.Row, 9) = Trim(IIwt)
                            .Item(.Row, 10) = RRwt
                        End If
                        ' The per-customer accumulators are reset here, before the new customer's
                        ' first row is counted, which keeps each customer's figures separate.
                        CusTotRamt = 0 : CusTotIamt = 0 : CusTotRWt = 0 : CusTotIwt = 0
                        TotCIamt = 0 : TotCIwt = 0 : TotCRamt = 0 : TotCRWt = 0
                        ' A heading row with the customer code and CusName1 is added only when
                        ' CustName is blank. When the top banner already names a party, no
                        ' per-customer heading is drawn.
                        If Trim(CustName) = "" Then
                            .Rows.Count = .Rows.Count() + 1
                            .Row = .Rows.Count - 1
                            ' A null customer code produces a blank heading cell instead of
                            ' failing in Trim.
                            .Item(.Row, 0) = IIf(mainform.rss("cuscode") & "" = "", "", Trim(mainform.rss("cuscode")))
                            .Item(.Row, 2) = Trim(mainform.rss("cusname1") & "")
                            .Item(.Row, 13) = "H"
                        End If
                        ' Storing the new code makes the remaining rows of this customer skip the
                        ' change block.
                        CusCDeposit = Val(IIf(mainform.rss("cuscode") & "" = "", "", Val(mainform.rss("cuscode"))))
                    End If

                    '*************************
                    If IIf(mainform.rss("sno") & "" = "", "", Trim(mainform.rss("sno"))) = 0 Then
                        ' Opening rows (Sno 0). A positive amount is a receipt and goes to
                        ' TxtOpRAmt and TotCRamt. A negative amount is an issue and goes, as a
                        ' positive number, to TxtOpIAmt and TotCIamt. The box sum passes through
                        ' text: "" plus "1250.50" gives 1250.5, and a further 100 gives 1350.5.
                        TipNar = mainform.rss("Amount")
                        If Val(TipNar) > 0 Then
                            ' The IIf guard never yields "" inside this branch, because the amount
                            ' here is known to be non-zero. The formatted figure is always what
                            ' gets added.
                            TxtOpRAmt.Text = Val(TxtOpRAmt.Text) + IIf(Val(TipNar) = "0", "", Format(Val(TipNar), "0.00"))
                            TotCRamt = Val(TotCRamt) + IIf(Val(TipNar) = "0", "", Format(Val(TipNar), "0.00"))
                        ElseIf Val(TipNar) < 0 Then
                            TxtOpIAmt.Text = Val(TxtOpIAmt.Text) + IIf(Val(TipNar) = "0", "", Format(Val(TipNar) * -1, "0.00"))
                            TotCIamt = Val(TotCIamt) + IIf(Val(TipNar) = "0", "", Format(Val(TipNar) * -1, "0.00"))
                        End If
                        ' Opening weights feed four places, with receipts and issues kept apart:
                        ' the opening boxes, the customer's opening weight totals, the weight-view
                        ' block totals, and the gross totals.
                        TipNar = mainform.rss("Weight")
                        If Val(TipNar) > 0 Then
                            TxtOpRWt.Text = Val(TxtOpRWt.Text) + IIf(Val(TipNar) = "0", "", Format(Val(TipNar), "0.000"))
                            TotCRWt = Val(TotCRWt) + IIf(Val(TipNar) = "0", "", Format(Val(TipNar), "0.000"))
                            TotMetWt = TotMetWt + Val(TipNar) : CusTotGWt = CusTotGWt + Val(TipNar)
                        ElseIf Val(TipNar) < 0 Then
                            TxtOpIwt.Text = Val(TxtOpIwt.Text) + IIf(Val(TipNar) = "0", "", Format(Val(TipNar) * -1, "0.000"))
                            TotCIwt = Val(TotCIwt) + IIf(Val(TipNar) = "0", "", Format(Val(TipNar) * -1, "0.000"))
                            TotCusWt = TotCusWt + Val(TipNar) * -1 : TotCusGWt = TotCusGWt + Val(TipNar) * -1
                        End If
                    Else
                        ' Period rows add to the overall totals (CurRamt, CurIAmt, CurRWt,
                        ' CurIWt), the customer's period totals, and the block and gross weight
                        ' totals. Receipts and issues are kept apart, with issues stored as
                        ' positive numbers.
                        TipNar = mainform.rss("Amount")
                        If Val(TipNar) > 0 Then
                            CurRamt = CurRamt + Val(TipNar) : CusTotRamt = CusTotRamt + Val(TipNar)
                        ElseIf Val(TipNar) < 0 Then
                            CurIAmt = CurIAmt + Val(TipNar) * -1 : CusTotIamt = CusTotIamt + Val(TipNar) * -1
                        End If
                        ' A zero weight matches neither branch, so it changes no total. Likewise a
                        ' zero amount above changes no amount total.
                        TipNar = mainform.rss("Weight")
                        If Val(TipNar) > 0 Then
                            CurRWt = CurRWt + Val(TipNar) : TotMetWt = TotMetWt + Val(TipNar) : CusTotRWt = CusTotRWt + Val(TipNar) : CusTotGWt = CusTotGWt + Val(TipNar)
                        ElseIf Val(TipNar) < 0 Then
                            CurIWt = CurIWt + Val(TipNar) * -1 : TotCusWt = TotCusWt + Val(TipNar) * -1 : CusTotIwt = CusTotIwt + Val(TipNar) * -1 : TotCusGWt = TotCusGWt + Val(TipNar) * -1
                        End If
                    End If
                    ' Every record, opening or period, also gets its own grid row. Visible column
                    ' 3, captioned BillNo, shows RecIssNo and is left blank for 0. The hidden
                    ' columns keep RefNo, YearControl, BillNo, branch, entry point and customer
                    ' code with the row.
                    .Rows.Count = .Rows.Count() + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(mainform.rss("Refno") & "")
                    .Item(.Row, 1) = mainform.rss("YearControl")
                    TipNar = ""
                    ' A null Rdate leaves the date cell blank instead of being passed to Format.
                    If Not mainform.rss("Rdate") Is DBNull.Value Then TipNar = Format(mainform.rss("Rdate"), "dd/MMM/yyyy")
                    .Item(.Row, 2) = TipNar
                    .Item(.Row, 3) = IIf(Val(mainform.rss("RecIssNo")) = "0", "", mainform.rss("RecIssNo"))
                    .Item(.Row, 4) = IIf(Trim(mainform.rss("BillNo")) = "", "", mainform.rss("BillNo"))
                    ' Column 5, captioned Metal, shows SubProName. That is 'Opening Balance' on
                    ' opening rows, or the metal name in the weight view.
                    .Item(.Row, 5) = mainform.rss("SubProName") & ""
                    .Item(.Row, 16) = mainform.rss("Branch") & ""
                    .Item(.Row, 17) = mainform.rss("EntryPoint") & ""
                    .Item(.Row, 18) = Val(mainform.rss("CusCode") & "")
                    TipNar = mainform.rss("ProName") & ""
                    .Item(.Row, 6) = TipNar
                    ' A positive amount is a receipt and goes to Credit (column 8). A negative one
                    ' is shown as a positive figure under Debit (column 7), so an amount of -450
                    ' shows 450.00 under Debit. A zero leaves both blank.
                    TipNar = mainform.rss("Amount")
                    If Val(TipNar) > 0 Then
                        .Item(.Row, 8) = IIf(Val(TipNar) = "0", "", Format(Val(TipNar), "0.00"))
                    ElseIf Val(TipNar) < 0 Then
                        .Item(.Row, 7) = IIf(Val(TipNar) = "0", "", Format(Val(TipNar) * -1, "0.00"))
                    End If
                    TipNar = mainform.rss("Weight")
                    ' Weights follow the same rule: positive under Credit Wt (column 10), negative
                    ' shown positive under Debit Wt (column 9), three decimals.
                    If Val(TipNar) > 0 Then
                        .Item(.Row, 10) = IIf(Val(TipNar) = "0", "", Format(Val(TipNar), "0.000"))
                    ElseIf Val(TipNar) < 0 Then
                        .Item(.Row, 9) = IIf(Val(TipNar) = "0", "", Format(Val(TipNar) * -1, "0.000"))
                    End If
                    .Item(.Row, 11) = IIf(Trim(mainform.rss("CString")) = "", "", Trim(mainform.rss("CString")))
                    ' Column 11 ends up holding the counter-party name, with blank names stored as
                    ' an empty string.
                    .Item(.Row, 11) = IIf(Trim(mainform.rss("Cusname")) = "", "", Trim(mainform.rss("Cusname")))

                    .Item(.Row, 12) = IIf(Trim(mainform.rss("Remarks")) = "", "", Trim(mainform.rss("Remarks")))
                    .Item(.Row, 14) = IIf(Trim(mainform.rss("ChqNo") & "") = "", "", Trim(mainform.rss("ChqNo") & ""))
                    ' A blank or null cheque date leaves the cell empty. Otherwise it is formatted
                    ' like the entry date.
                    If Trim(mainform.rss("ChqDate") & "") = "" Then
                        .Item(.Row, 15) = ""
                    Else
                        .Item(.Row, 15) = Format(mainform.rss("ChqDate"), "dd/MMM/yyyy")
                    End If
                    ' Row height is fitted after all cells are set, so wrapped remarks in column
                    ' 12 are fully visible.
                    .AutoSizeRow(.Row)

                Loop
                ' The loop writes a customer's summary rows only when the next customer starts.
                ' The last customer's rows are therefore written here, and only when the ledger
                ' choice is blank or "ALL".
                If Trim(CmbLedger.Text) = "" Or Trim(CmbLedger.Text) = "ALL" Then
                    If Val(CusTotGWt) <> 0 Or TotCusGWt <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = GrdSubName
                        .Item(.Row, 2) = " Total "
                        .Item(.Row, 9) = IIf(Val(TotCusGWt) = 0, "", Format(Val(TotCusGWt), "0.000"))
                        .Item(.Row, 10) = IIf(Val(CusTotGWt) = 0, "", Format(Val(CusTotGWt), "0.000"))
                        If Val(CusTotGWt) - TotCusGWt <> 0 Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = GrdSubName
                            .Item(.Row, 2) = " Balance "
                            If Val(CusTotGWt) - Val(TotCusGWt) > 0 Then
                                .Item(.Row, 9) = ""
                                .Item(.Row, 10) = Format(Val(CusTotGWt) - Val(TotCusGWt), "0.000")
                            Else
                                .Item(.Row, 9) = Format(Val(Val(CusTotGWt) - Val(TotCusGWt)) * -1, "0.000")
                                .Item(.Row, 10) = ""
                            End If
                            CusTotGWt = 0 : TotCusGWt = 0
                        End If
                    End If

                    IIam = 0 : IIwt = 0 : RRam = 0 : RRwt = 0

                    ' Same closing-amount rule as at the customer change, applied to the last
                    ' customer's totals.
                    If Format(Val(CusTotRamt + Val(TotCRamt)) - (Val(CusTotIamt + Val(TotCIamt))), "0.00") <> "0.00" Then
                        If Val(CusTotRamt + Val(TotCRamt)) - (Val(CusTotIamt + Val(TotCIamt))) > 0 Then RRam = Format(Val(CusTotRamt + Val(TotCRamt)) - (Val(CusTotIamt + Val(TotCIamt))), "0.00")
                        If Val(CusTotRamt + Val(TotCRamt)) - (Val(CusTotIamt + Val(TotCIamt))) < 0 Then IIam = Format((Val(CusTotRamt + Val(TotCRamt)) - (Val(CusTotIamt + Val(TotCIamt)))) * -1, "0.00")
                    End If

                    ' As in the loop, these weight boxes reflect all customers. They are cleared
                    ' and recomputed on the lines that follow.
                    If Format(Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))), "0.00") <> "0.00" Then
                        If Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))) > 0 Then
                            TxtBalRWt.Text = Format(Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))), "0.000")
                        End If
                        If Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))) < 0 Then
                            TxtBalIWt.Text = Format((Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text)))) * -1, "0.000")
                        End If
                    End If
                    CurTotIAmt = 0 : CurTotIWt = 0 : CurToTRamt = 0 : CurToTRWt = 0
                    ttCIA = 0 : ttCRA = 0 : ttCIW = 0 : ttCRW = 0
                    XTotIAmt = 0 : XToTRamt = 0 : XTotIWt = 0 : XToTRWt = 0
                    ' The last customer's Current Total row, built exactly as at a customer
                    ' change.
                    If Val(CusTotRamt) > 0 Then CurToTRamt = Format(Val(CusTotRamt), "0.00")
                    If Val(CusTotIamt) > 0 Then CurTotIAmt = Format(Val(CusTotIamt), "0.00")
                    If Val(CusTotRWt) > 0 Then CurToTRWt = Format(Val(CusTotRWt), "0.000")
                    If Val(CusTotIwt) > 0 Then CurTotIWt = Format(Val(CusTotIwt), "0.000")
                    If Val(CurTotIAmt) <> 0 Or Val(CurTotIWt) <> 0 Or Val(CurToTRamt) <> 0 Or Val(CurToTRWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Current Total"
                        .Item(.Row, 2) = " Total "
                        .Item(.Row, 7) = Trim(CurTotIAmt)
                        .Item(.Row, 8) = Trim(CurToTRamt)
                        .Item(.Row, 9) = Trim(CurTotIWt)
                        .Item(.Row, 10) = Trim(CurToTRWt)
                    End If
                    If Val(IIam) <> 0 Or Val(RRam) <> 0 Or Val(IIwt) <> 0 Or Val(RRwt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "Total"
                        .Item(.Row, 2) = " Total "
                        .Item(.Row, 7) = Trim(IIam)
                        .Item(.Row, 8) = Trim(RRam)
                        .Item(.Row, 9) = Trim(IIwt)
                        .Item(.Row, 10) = RRwt
                    End If
                    CusTotRamt = 0 : CusTotIamt = 0 : CusTotRWt = 0 : CusTotIwt = 0
                    TotCIamt = 0 : TotCIwt = 0 : TotCRamt = 0 : TotCRWt = 0
                End If
                ' The balance boxes are cleared and rebuilt from the overall figures, opening
                ' boxes plus period totals. Opening receipts 1000, period receipts 500, opening
                ' issues 200 and period issues 2000 give 1500 − 2200 = −700, shown as 700.00 in
                ' TxtBalIAmt.
                TxtBalIAmt.Text = "" : TxtBalIWt.Text = "" : TxtBalRAmt.Text = "" : TxtBalRWt.Text = ""
                If Format(Val(CurRamt + Val(TxtOpRAmt.Text)) - (Val(CurIAmt + Val(TxtOpIAmt.Text))), "0.00") <> "0.00" Then
                    If Val(CurRamt + Val(TxtOpRAmt.Text)) - (Val(CurIAmt + Val(TxtOpIAmt.Text))) > 0 Then TxtBalRAmt.Text = Format(Val(CurRamt + Val(TxtOpRAmt.Text)) - (Val(CurIAmt + Val(TxtOpIAmt.Text))), "0.00")
                    If Val(CurRamt + Val(TxtOpRAmt.Text)) - (Val(CurIAmt + Val(TxtOpIAmt.Text))) < 0 Then TxtBalIAmt.Text = Format((Val(CurRamt + Val(TxtOpRAmt.Text)) - (Val(CurIAmt + Val(TxtOpIAmt.Text)))) * -1, "0.00")
                End If
                ' The weight balance is tested at two decimals but shown at three. A net weight
                ' under 0.005, such as 0.004, counts as zero and leaves both weight boxes blank.
                If Format(Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))), "0.00") <> "0.00" Then
                    If Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))) > 0 Then
                        TxtBalRWt.Text = Format(Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))), "0.000")
                    End If
                    If Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text))) < 0 Then
                        TxtBalIWt.Text = Format((Val(CurRWt + Val(TxtOpRWt.Text)) - (Val(CurIWt + Val(TxtOpIwt.Text)))) * -1, "0.000")
                    End If
                End If
                '----------------------------------------       total display-----------------------------

                TxtCurIAmt.Text = "" : TxtCurIWt.Text = "" : TxtCurRAmt.Text = "" : TxtCurRWt.Text = ""
                TxtCRAmt.Text = "" : TxtCRWt.Text = "" : TxtCIAmt.Text = "" : TxtCIWt.Text = ""
                TxtCRBAmt.Text = "" : TxtCRBWt.Text = "" : TxtCIBAmt.Text = "" : TxtCIBWt.Text = ""
                ' The period boxes show only positive totals; a zero total stays blank.
                If Val(CurRamt) > 0 Then TxtCurRAmt.Text = Format(Val(CurRamt), "0.00")
                If Val(CurIAmt) > 0 Then TxtCurIAmt.Text = Format(Val(CurIAmt), "0.00")
                If Val(CurRWt) > 0 Then TxtCurRWt.Text = Format(Val(CurRWt), "0.000")
                If Val(CurIWt) > 0 Then TxtCurIWt.Text = Format(Val(CurIWt), "0.000")
                ' The TOTAL row adds opening and period figures per side, issues under Debit and
                ' receipts under Credit. A side whose sum is 0 is left blank.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Total"
                .Item(.Row, 2) = "TOTAL "
                .Item(.Row, 7) = IIf(Val(TxtCurIAmt.Text) + Val(TxtOpIAmt.Text) = 0, "", Format(Val(TxtCurIAmt.Text) + Val(TxtOpIAmt.Text), "0.00"))
                .Item(.Row, 8) = IIf(Val(TxtCurRAmt.Text) + Val(TxtOpRAmt.Text) = 0, "", Format(Val(TxtCurRAmt.Text) + Val(TxtOpRAmt.Text), "0.00"))
                .Item(.Row, 9) = IIf(Val(TxtCurIWt.Text) + Val(TxtOpIwt.Text) = 0, "", Format(Val(TxtCurIWt.Text) + Val(TxtOpIwt.Text), "0.000"))
                .Item(.Row, 10) = IIf(Val(TxtCurRWt.Text) + Val(TxtOpRWt.Text) = 0, "", Format(Val(TxtCurRWt.Text) + Val(TxtOpRWt.Text), "0.000"))
                ' The TOTAL row takes the bold S1 style and the bordered row style, matching the
                ' column header.
                For bb = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, bb, S1)
                Next
                .Rows(.Row).Style = sBor1
                .Rows(.Row).HeightDisplay = 30
                ' The BALANCE row copies the four balance boxes, so for amount and for weight only
                ' the larger side is filled.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Balance Total"
                .Item(.Row, 2) = "BALANCE "
                .Item(.Row, 7) = Trim(TxtBalIAmt.Text)
                .Item(.Row, 8) = Trim(TxtBalRAmt.Text)
                .Item(.Row, 9) = Trim(TxtBalIWt.Text)
                .Item(.Row, 10) = Trim(TxtBalRWt.Text)
                For bb = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, bb, S1)
                Next
                .Rows(.Row).Style = sBor1
                .Rows(.Row).HeightDisplay = 30
                ' Date and number columns are aligned to the top left, so they stay on the first
                ' line of rows that grew to fit wrapped remarks.
                .Cols(2).TextAlign = TextAlignEnum.LeftTop
                .Cols(3).TextAlign = TextAlignEnum.LeftTop
                MSF.Focus()
                ' Closing file 1 finishes writing the two statements. The file is then reopened
                ' for output and rewritten with a single empty line, so the statements stay in it
                ' only while the report is being built.
                FileClose(1)
                FileOpen(1, SKCurDir & "\InteropError.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "")
                FileClose(1)
            End With
        End If
    End Sub

End Class
