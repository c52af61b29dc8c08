' Builds an on-screen travels bill in C1FlexGrid2 from five "label:value" lines in
' SupTravelsPrint.txt, which hold the reference number, receipt/issue number, customer code, year
' control and bill date. Those values feed three queries that share one filter: the customer's
' address block is read through SKDATA on MainCon, then every matching TravelsBill row on TranCon,
' then the first matching row again for a footer with operator details. Rows are appended one at a
' time by growing Rows.Count and pointing .Row at the last index. Rows that are added but never
' filled act as blank spacer lines.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the parameter file first, since every query depends on its values. It then rebuilds
    ''' the grid from scratch in a fixed order: address lines, bill title, per-bill charge lines,
    ''' detail table, footer.
    ''' </summary>
    Private Sub ViewShowTravels()
        ' Any runtime error jumps to e_Renamed, for example a non-numeric reference in the file, a
        ' failed query or a missing column. Rows already written stay in the grid.
        On Error GoTo e_Renamed
        Dim st As String
        Dim Dr As SqlDataReader
        Dim CCODE As String
        Dim dYear As String
        Dim iReno As Double
        Dim iRecIss As Double
        Dim dRdate As Date
        Dim cmdTemp As SqlCommand
        Dim cSql As String
        Dim bWork As String
        Dim bHalted As String : Dim bBottom As String : Dim bMid As String
        ' Six scratch cells (indices 0 to 5), refilled for each printed line. They map to grid
        ' columns 0 to 5 when a line is written.
        Dim ArrBools(5) As String
        Dim Sno As Integer
        Dim m As Double
        Dim T_name As String
        Dim bOpen As String

        T_name = ""
        ArrBools = New String(5) {}

        Dim DAmt As Double
        Dim SAmt As Double
        Dim Amount As Double
        Dim ExAmt As Double
        Dim LTotalAmt As Double
        Dim LAdvance As Double
        Dim LReceived As Double
        Dim LBalAmt As Double
        Dim LNetAmount As Double
        DAmt = 0
        cSql = ""

        SAmt = 0
        DAmt = 0
        Amount = 0
        ExAmt = 0
        LTotalAmt = 0
        LAdvance = 0
        LReceived = 0
        LBalAmt = 0
        LNetAmount = 0

        ' The parameter file is opened as file number 1. The error handler closes that same
        ' number, so both places must keep using it.
        FileOpen(1, SKCurDir & "\SupTravelsPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Sno = 0
        Dim FDate As Date
        FDate = Date.Now
        Dim YearControl As String
        YearControl = ""
        While Not EOF(1)
            Sno = Sno + 1
            ap = LineInput(1)
            If Sno = 1 Then
                ' Assigning the text to a Double converts it implicitly, so a non-numeric value
                ' raises an error and goes to the handler.
                iReno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Sno = 2 Then
                iRecIss = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Sno = 3 Then
                CCODE = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Sno = 4 Then
                YearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Sno = 5 Then
                FDate = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' The round trip through "dd/MMM/yyyy" drops any time of day, so dRdate is
                ' midnight of the bill date. The queries compare rdate against a literal in this
                ' same format.
                dRdate = CDate(FDate.ToString("dd/MMM/yyyy"))
            End If
        End While
        FileClose(1)

        ' Wipes the previous bill so that a second call does not append to old rows.
        C1FlexGrid2.Clear()


        With C1FlexGrid2
            Dim CS1 As CellStyle
            ' Starts from a single row; every later line is added below it.
            .Rows.Count = 1
            ' Column 0 holds labels and left text, and column 3 holds the main amounts and
            ' right-hand text. Columns 1 and 2 carry paired numbers such as from/to km. Columns 4
            ' and 5 are filled only by the detail table and the header row.
            .Cols.Count = 6
            .Width = 575
            .Cols(0).Width = 250
            .Cols(1).Width = 75
            .Cols(2).Width = 75
            .Cols(3).Width = 150
            .Cols(4).Width = 75
            .Cols(5).Width = 75


            CS1 = Nothing
            CS1 = .Styles.Add("Yellow")
            CS1.BackColor = Color.Yellow

            ' The customer comes from the first non-deleted TravelsBill row (de not 'Y') matching
            ' the file's values. Quotes in YearControl are doubled to fit the literal. If no bill
            ' matches, the subquery yields NULL, no customer row is returned and the address block
            ' is skipped.
            cSql = "Select * from customer  with (nolock) where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.TravelsBill S  with (nolock) where refno=" & Val(iReno) & " and RecIssNo=" & Val(iRecIss) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dRdate.ToString("dd/MMM/yyyy") & "') "
            Dr = SKDATA(cSql, MainCon)
            If Dr.Read = True Then
                bOpen = "------------------------------------------------------------"
                ' Each address line is added only when its trimmed text is non-empty, so missing
                ' fields leave no blank rows. LSet pads the text to 46 characters. The code goes
                ' through Val, so "0042" shows as 42 and a code starting with a letter shows as 0.
                bWork = "" & Dr.Item("cuscode") & "" : If Not Trim(bWork) = "" Then bOpen = LSet(Val(Trim(bWork)), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = bOpen
                bWork = "" & Dr.Item("cusname") & "" : If Not Trim(bWork) = "" Then bWork = "" & Trim(bWork) & "" : bOpen = LSet(Trim(bWork), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = bOpen
                bWork = "" & Dr.Item("doorno") & " " & Dr.Item("add1") & "" : If Not Trim(bWork) = "" Then bOpen = LSet(Trim(bWork), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = bOpen
                bWork = "" & Dr.Item("add2") & "" : If Not Trim(bWork) = "" Then bOpen = LSet(Trim(bWork), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = bOpen
                bWork = "" & Dr.Item("add3") & "" : If Not Trim(bWork) = "" Then bOpen = LSet(Trim(bWork), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = bOpen
                bWork = "" & Dr.Item("area") & "" : If Not Trim(bWork) = "" Then bOpen = LSet(Trim(bWork), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = bOpen
                ' The hyphen is added only when pincode is not blank. City "X" with pincode "123"
                ' gives "X-123"; with no pincode it gives just "X".
                bWork = "" & Dr.Item("city") & "" & IIf(Trim("" & Dr.Item("pincode") & "") = "", "", "-") & Dr.Item("pincode") & "" : If Not Trim(bWork) = "" Then bOpen = LSet(Trim(bWork), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = bOpen
                ' Phone and cell are joined by a space. When both are empty the text is a single
                ' space, which trims to empty, so no row is added.
                bWork = "" & Dr.Item("phone") & " " & Dr.Item("cell") & "" : If Not Trim(bWork) = "" Then bOpen = LSet(Trim(bWork), 46) : .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1 : .Item(.Row, 0) = bOpen
            End If
            Dr.Close()

            ' Returns every non-deleted bill row for the same reference, receipt/issue number,
            ' year and date. The scheme name comes from MAINDB's vehiclescheme through a
            ' correlated subquery, and YearControl is bound as a parameter here.
            cSql = "select (select top 1 schemename from " & MAINDB & ".Dbo.vehiclescheme where schemecode=s.schemecode) SchemeName,* from TravelsBill S  with (nolock) where refno=" & Val(iReno) & " and RecIssNo=" & Val(iRecIss) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & dRdate.ToString("dd/MMM/yyyy") & "' "
            T_name = cSql


            cmdTemp = New SqlCommand(cSql, TranCon)
            cmdTemp.Parameters.AddWithValue("@YearControl", Trim(YearControl))
            ' State 0 is ConnectionState.Closed. An open connection is closed first so that Open
            ' does not fail, which means the command always runs on a freshly opened TranCon.
            If cmdTemp.Connection.State <> 0 Then cmdTemp.Connection.Close()
            cmdTemp.Connection.Open()
            ' The SELECT runs once here with its results discarded. ExecuteReader then runs it
            ' again to supply the rows.
            cmdTemp.ExecuteNonQuery()
            Dr = cmdTemp.ExecuteReader
            m = 9
            Dim s As Integer
            s = 0

            ' s counts the rows read so far, so the title block is written only before the first
            ' bill row. Later rows go straight to their charge lines.
            While Dr.Read
                If s = 0 Then
                    ' This first added row stays empty, giving a blank line above the title.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    bWork = "TRAVELS BILL"
                    If Trim("" & Dr.Item("OrderNo") & "") <> "" Then bWork = "TRAVELS ORDER BILL"
                    ' Centres the title within 46 characters. "TRAVELS BILL" has 12 characters, so
                    ' (46 - 12) / 2 = 17 leading spaces. "TRAVELS ORDER BILL" has 18, giving 14.
                    bWork = Space(Format((46 - Len(bWork)) / 2, "0")) & bWork
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = bWork
                    If Trim("" & Dr.Item("OrderNo") & "") <> "" Then
                        ' This line is shown only for order bills: the order date is right-aligned
                        ' in 20 characters in column 0 and the order number is left-aligned in 27
                        ' characters in column 3.
                        ArrBools(0) = RSet("Date  : " & Format(Dr.Item("OrderDate"), "dd/MMM/yyyy"), 20)
                        ArrBools(1) = LSet("OrdNo: " & Trim(Dr.Item("orderNo")), 27)

                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = ArrBools(0)
                        .Item(.Row, 3) = ArrBools(1)
                    End If
                    bOpen = "------------------------------------------------------------"
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = bOpen
                End If
                s = s + 1

                ' Shows "AC" only when acnonac trims and upper-cases to "Y". Any other value,
                ' including NULL, shows "NON AC".
                ArrBools(2) = IIf(UCase(Trim("" & Dr.Item("acnonac") & "")) = "Y", "AC", "NON AC")

                bWork = "Scheme Name : " & Trim("" & Dr.Item("Schemename") & "")
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = bWork
                .Item(.Row, 3) = ArrBools(2)

                bWork = Trim(Dr.Item("StartPlace") & "")
                ArrBools(0) = LSet(bWork, 23)
                bWork = Trim(Dr.Item("endPlace") & "")
                ArrBools(1) = LSet(bWork, 22)
                ' Growing by two leaves a blank row above the start/end place line.
                .Rows.Count = .Rows.Count + 2
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = ArrBools(0)
                .Item(.Row, 3) = ArrBools(1)

                bWork = "KM : "
                ' Val turns NULL or blank into 0, so missing km readings show as 0 rather than
                ' raising an error.
                bWork = Val(Dr.Item("frkm") & "") : ArrBools(0) = RSet(bWork, 11)
                bWork = Val(Dr.Item("tokm") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = Val(Dr.Item("km") & "") : bWork = RSet(bWork, 11)

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "KiloMeter "
                .Item(.Row, 1) = ArrBools(0)
                .Item(.Row, 2) = ArrBools(1)
                .Item(.Row, 3) = bWork

                bWork = "Start Amount"
                ArrBools(0) = LSet(bWork, 35)
                ' Charge lines share one pattern: a 35-character label in column 0 and the value
                ' right-aligned in 11 characters in column 3. The row is added only when the value
                ' is non-zero. Val ignores the leading padding, so "      150.5" parses back to
                ' 150.5. Passing through Val also drops trailing zeros: "1500.00" prints as 1500.
                bWork = Val(Dr.Item("Startamt") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                ' Only zero is suppressed, so a negative amount still gets a row.
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                End If

                bWork = "Amount"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("amount") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                End If

                bWork = "Excess Amount"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("ExAmount") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                End If

                bWork = "Driver Bata"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("DriverBata") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                End If

                bWork = "Toll Gate "
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("TollGateAmt") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                End If

                bWork = "Halt"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("Halt") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                End If

                bWork = "Extras"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("Extras") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                End If

                bWork = "Oil"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("OilAmt") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                End If

                bWork = "Total Amount"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("TotalAmt") & "") : ArrBools(1) = RSet(bWork, 11)
                If Not Val(ArrBools(1)) = 0 Then
                    ' Growing by two puts a blank row above Total Amount, separating the total
                    ' from the charges.
                    .Rows.Count = .Rows.Count + 2
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                End If

                bWork = "Advance"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("Advance") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                    ' From Advance onward, each printed line is followed by an empty spacer row.
                    ' .Row is not moved onto the spacer row, so the next line lands after it.
                    .Rows.Count = .Rows.Count + 1
                End If

                bWork = "Net Amount"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("NetAmt") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                    .Rows.Count = .Rows.Count + 1
                End If

                bWork = "Offer Amt"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("OfferAmt") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                    .Rows.Count = .Rows.Count + 1
                End If

                bWork = "Discount"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("Discount") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                    .Rows.Count = .Rows.Count + 1
                End If

                bWork = "Received"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("Receive") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                    .Rows.Count = .Rows.Count + 1
                End If

                bWork = "Balance"
                ArrBools(0) = LSet(bWork, 35)
                bWork = Val(Dr.Item("BalAmt") & "") : ArrBools(1) = RSet(bWork, 11)
                bWork = ArrBools(0) & ArrBools(1)
                If Not Val(ArrBools(1)) = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 3) = ArrBools(1)
                    .Rows.Count = .Rows.Count + 1
                End If

                ' The detail table is built when any of oil, waiting, excess-hours or excess-km
                ' amount is non-zero. Each row inside it is still shown only when its own amount
                ' is non-zero.
                If Not Val(Trim("" & Dr.Item("OilAmt") & "")) = 0 Or _
                        Not Val(Trim("" & Dr.Item("WaitingAmt") & "")) = 0 Or _
                        Not Val(Trim("" & Dr.Item("ExAmountHrs") & "")) = 0 Or _
                        Not Val(Trim("" & Dr.Item("ExAmountKM") & "")) = 0 Then
                    bWork = "Details"
                    ' Header widths are 10, 7, 8, 7, 7 and 9, and each data row below pads its
                    ' cells to the same widths so the columns line up.
                    ArrBools(0) = LSet(bWork, 10)
                    bWork = "KM/Hrs"
                    ArrBools(1) = RSet(bWork, 7)
                    bWork = "Allowed"
                    ArrBools(2) = RSet(bWork, 8)
                    bWork = "Excess"
                    ArrBools(3) = RSet(bWork, 7)
                    bWork = "Rate"
                    ArrBools(4) = RSet(bWork, 7)
                    bWork = "Amount"
                    ArrBools(5) = RSet(bWork, 9)

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = ArrBools(0)
                    .Item(.Row, 1) = ArrBools(1)
                    .Item(.Row, 2) = ArrBools(2)
                    .Item(.Row, 3) = ArrBools(3)
                    .Item(.Row, 4) = ArrBools(4)
                    .Item(.Row, 5) = ArrBools(5)
                    .Rows.Count = .Rows.Count + 1


                    bWork = "KILO METER"
                    ArrBools(0) = LSet(bWork, 10)
                    ' Each figure is formatted with two decimals and left blank when zero. A km
                    ' value of 120 becomes "120.00", right-aligned to " 120.00".
                    bWork = Trim(Dr.Item("KM") & "") : ArrBools(1) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = Trim(Dr.Item("freekm") & "") : ArrBools(2) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 8)
                    bWork = Trim(Dr.Item("Exkm") & "") : ArrBools(3) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = Trim(Dr.Item("ExAmtPerKM") & "") : ArrBools(4) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = Trim(Dr.Item("ExAmountKM") & "") : ArrBools(5) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 9)

                    bOpen = ArrBools(0) & ArrBools(1) & ArrBools(2) & ArrBools(3) & ArrBools(4) & ArrBools(5)

                    ' ArrBools(5) is blank when the amount is zero, and Val of blank is 0. A row
                    ' with km figures but no excess-km charge is therefore left out.
                    If Not Val(ArrBools(5)) = 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = ArrBools(0)
                        .Item(.Row, 1) = ArrBools(1)
                        .Item(.Row, 2) = ArrBools(2)
                        .Item(.Row, 3) = ArrBools(3)
                        .Item(.Row, 4) = ArrBools(4)
                        .Item(.Row, 5) = ArrBools(5)
                        .Rows.Count = .Rows.Count + 1
                    End If

                    bWork = "HOURS"
                    ArrBools(0) = LSet(bWork, 10)
                    bWork = Trim(Dr.Item("Hrs") & "") : ArrBools(1) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = Trim(Dr.Item("freeHrs") & "") : ArrBools(2) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 8)
                    bWork = Trim(Dr.Item("ExHrs") & "") : ArrBools(3) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = Trim(Dr.Item("ExAmtPerHrs") & "") : ArrBools(4) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = Trim(Dr.Item("ExAmountHrs") & "") : ArrBools(5) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 9)
                    bOpen = ArrBools(0) & ArrBools(1) & ArrBools(2) & ArrBools(3) & ArrBools(4) & ArrBools(5)

                    If Not Val(ArrBools(5)) = 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = ArrBools(0)
                        .Item(.Row, 1) = ArrBools(1)
                        .Item(.Row, 2) = ArrBools(2)
                        .Item(.Row, 3) = ArrBools(3)
                        .Item(.Row, 4) = ArrBools(4)
                        .Item(.Row, 5) = ArrBools(5)
                        .Rows.Count = .Rows.Count + 1
                    End If

                    bWork = "WAIT_HOURS"
                    ArrBools(0) = LSet(bWork, 10)
                    bWork = Trim(Dr.Item("WaitingHrs") & "") : ArrBools(1) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = ""
                    ' Waiting time has no allowed or excess figures. Passing "" gives Val 0, so
                    ' these two cells are blank.
                    ArrBools(2) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 8)
                    bWork = ""
                    ArrBools(3) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = Trim(Dr.Item("WaitingAmtPerHrs") & "") : ArrBools(4) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = Trim(Dr.Item("WaitingAmt") & "") : ArrBools(5) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 9)
                    bOpen = ArrBools(0) & ArrBools(1) & ArrBools(2) & ArrBools(3) & ArrBools(4) & ArrBools(5)
                    If Not Val(ArrBools(5)) = 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = ArrBools(0)
                        .Item(.Row, 1) = ArrBools(1)
                        .Item(.Row, 2) = ArrBools(2)
                        .Item(.Row, 3) = ArrBools(3)
                        .Item(.Row, 4) = ArrBools(4)
                        .Item(.Row, 5) = ArrBools(5)
                        .Rows.Count = .Rows.Count + 1
                    End If

                    bWork = "OILDETAIL"
                    ArrBools(0) = LSet(bWork, 10)
                    ' The oil row reuses the table columns: oil km under KM/Hrs, nothing under
                    ' Allowed, litres under Excess, then rate and amount.
                    bWork = Trim(Dr.Item("OilKM") & "") : ArrBools(1) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = ""
                    ArrBools(2) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 8)
                    bWork = Trim(Dr.Item("OilLtr") & "") : ArrBools(3) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = Trim(Dr.Item("OilRate") & "") : ArrBools(4) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 7)
                    bWork = Trim(Dr.Item("OilAmt") & "") : ArrBools(5) = RSet(IIf(Val(bWork) = 0, "", Format(Val(bWork), "0.00")), 9)
                    bOpen = ArrBools(0) & ArrBools(1) & ArrBools(2) & ArrBools(3) & ArrBools(4) & ArrBools(5)
                    If Not Val(ArrBools(5)) = 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = ArrBools(0)
                        .Item(.Row, 1) = ArrBools(1)
                        .Item(.Row, 2) = ArrBools(2)
                        .Item(.Row, 3) = ArrBools(3)
                        .Item(.Row, 4) = ArrBools(4)
                        .Item(.Row, 5) = ArrBools(5)
                        .Rows.Count = .Rows.Count + 1
                    End If
                    Sno = Sno + 1

                    ' This condition is the same as the enclosing one. It adds a single blank row
                    ' after the detail table, before the next bill row.
                    If Not Val(Trim("" & Dr.Item("OilAmt") & "")) = 0 Or _
                            Not Val(Trim("" & Dr.Item("WaitingAmt") & "")) = 0 Or _
                            Not Val(Trim("" & Dr.Item("ExAmountHrs") & "")) = 0 Or _
                            Not Val(Trim("" & Dr.Item("ExAmountKM") & "")) = 0 Then .Rows.Count = .Rows.Count + 1
                End If
            End While
            ' Blank row between the last bill row and the footer.
            .Rows.Count = .Rows.Count + 1
            ' Same filter as the bill query. The operator name is looked up in MAINDB's Operator
            ' table from the bill's upstaff code.
            cSql = "select (select top 1 OperName from " & MAINDB & ".Dbo.Operator where oper_code=S.upstaff) OperName,* from TravelsBill S  with (nolock) where refno=" & Val(iReno) & " and RecIssNo=" & Val(iRecIss) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & dRdate.ToString("dd/MMM/yyyy") & "' "
            cmdTemp = New SqlCommand(cSql, TranCon)
            cmdTemp.Parameters.AddWithValue("@YearControl", Trim(YearControl))
            ' Closing TranCon here also ends the reader from the bill query, which used the same
            ' connection.
            If cmdTemp.Connection.State <> 0 Then cmdTemp.Connection.Close()
            cmdTemp.Connection.Open()
            cmdTemp.ExecuteNonQuery()
            Dr = cmdTemp.ExecuteReader
            ' Only the first matching row feeds the footer: counter code in column 0, entry time
            ' as HH:mm in column 1 and operator name in column 3. NULL fields print as empty text.
            If Dr.Read = True Then
                bWork = ""
                If Not Dr.Item("CashCountercode") Is DBNull.Value Then bWork = Dr.Item("CashCountercode")
                ArrBools(0) = bWork
                bWork = ""
                If Not Dr.Item("UPTIME") Is DBNull.Value Then bWork = Format(Dr.Item("UPTIME"), "HH:mm")
                ArrBools(1) = bWork
                bWork = ""
                If Not Dr.Item("OperName") Is DBNull.Value Then bWork = Dr.Item("OperName")

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = ArrBools(0)
                .Item(.Row, 1) = ArrBools(1)
                .Item(.Row, 3) = bWork
            End If
            Dr.Close()

        End With
        ' Stops normal flow from falling into the error handler below.
        Exit Sub
e_Renamed:
        ' Shows the error text once, then clears it.
        MsgBox(Err.Description)
        Err.Description = ""
        ' File 1 is closed in case the failure happened while the parameter file was still being
        ' read.
        SKFileClose(1)
        ' Dr is Nothing if the failure came before the first query, hence the check before closing
        ' it.
        If Not Dr Is Nothing AndAlso Not Dr.IsClosed Then Dr.Close()
    End Sub

End Class
