' Builds an on-screen preview of one travels bill in the grid C1FlexGrid2, using fixed-width
' padded text placed into six columns. It first reads five "label:value" lines from
' SupTravelsPrint.txt to get the reference number, bill type, two text values and the bill date.
' These key a customer lookup that writes the address lines, then a loop over the matching
' TravelsBill rows that writes the title, scheme, route, kilometre readings, each non-zero charge
' and an optional detail table. A third query on the same keys adds a footer with counter code,
' update time and operator name. Any runtime error jumps to one handler that shows the message and
' closes the file and the open reader.
Partial Public Class FrmSuperMarketOutStanding
    Inherits Form

    ''' <summary>
    ''' Needs SupTravelsPrint.txt in conset.SKCurDir; if the file is missing, the open fails and the
    ''' handler reports it. If the file has fewer than five lines, the keys it doesn't reach keep
    ''' their default values, and the queries run with those defaults.
    ''' </summary>
    Private Sub ViewShowTravels()
        Dim IDATE As Date
        Dim billtyp, REFNO As Double
        Dim K, LineRecount As Integer
        Dim reader As SqlClient.SqlDataReader
        Dim bls As String
        Dim constr As SqlClient.SqlCommand
        Dim SIZONLY, Alc As Double
        Dim custname As String = ""
        ' From here on, any runtime error jumps to ErrHandler, including a failed text-to-number
        ' or text-to-date conversion of the file values; the normal path leaves through Exit Sub
        ' before that label.
        On Error GoTo ErrHandler
        ' Six slots, indices 0 to 5, reused throughout as scratch text: two or three cells for
        ' most lines, and one per grid column in the detail table.
        Dim TARR(5) As String
        SIZONLY = 0
        Dim stargst, starwt, oarnamt As Double
        Dim Hrow As Double = 0
        oarnamt = 0
        stargst = 0
        Alc = 0
        SIZONLY = 0
        Hrow = 0
        oarnamt = 0
        stargst = 0
        starwt = 0
        ' File number 1 is a fixed handle, so it must not already be open when this runs; the
        ' error handler passes the same number to conset.SKFileClose.
        FileOpen(1, conset.SKCurDir & "\SupTravelsPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        K = 0
        Dim rbls As String = ""
        Dim RDATE As Date
        ' Only the first five lines are used and later lines are read and ignored. From each line,
        ' the text after the first colon is kept: "Ref:125" gives "125". A line with no colon
        ' makes InStr return 0, so Mid starts at 1 and keeps the whole line.
        While Not EOF(1)
            K += 1
            conset.ap = LineInput(1)
            If K = 1 Then
                ' Implicit conversion of the text to Double; text that is not a number raises an
                ' error and goes to ErrHandler.
                REFNO = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf K = 2 Then
                billtyp = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf K = 3 Then
                bls = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf K = 4 Then
                rbls = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf K = 5 Then
                ' The string is converted to a Date under the current culture; an unreadable date
                ' raises an error here.
                RDATE = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                ' Formatting as dd/MMM/yyyy and converting back drops any time of day, so IDATE is
                ' midnight of the bill date; the same format is later put into the SQL date
                ' literals.
                IDATE = RDATE.ToString("dd/MMM/yyyy")
            End If
        End While
        FileClose(1)

        ' Clearing and resetting to one row leaves only the fixed top row before the bill lines
        ' are appended. Column 0 holds labels and text, column 3 holds most values, and all six
        ' columns are used only by the detail table.
        C1FlexGrid2.Clear()
        C1FlexGrid2.Rows.Count = 1 : C1FlexGrid2.Cols.Count = 6
        C1FlexGrid2.Width = 575
        C1FlexGrid2.Cols(0).Width = 250 : C1FlexGrid2.Cols(1).Width = 75 : C1FlexGrid2.Cols(2).Width = 75
        C1FlexGrid2.Cols(3).Width = 150 : C1FlexGrid2.Cols(4).Width = 75 : C1FlexGrid2.Cols(5).Width = 75
        Dim style4 As C1.Win.C1FlexGrid.CellStyle = Nothing
        style4 = C1FlexGrid2.Styles.Add("Yellow")
        style4.BackColor = Color.Yellow

        ' The subquery takes the customer code from the first TravelsBill row in conset.TRANDB
        ' that matches reference number, bill type, yearcontrol and date, skipping rows whose de
        ' is 'Y' (a null de counts as not 'Y'). Single quotes in the yearcontrol text are doubled
        ' so the text stays inside its SQL literal.
        reader = conset.SKDATA("Select * from customer  with (nolock) where CusCode=(Select top 1 cusCode from " & conset.TRANDB & ".Dbo.TravelsBill S  with (nolock) where refno=" & Val(REFNO) & " and RecIssNo=" & Val(billtyp) & " and yearcontrol='" & Replace(Trim(rbls), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & IDATE.ToString("dd/MMM/yyyy") & "') ", conset.MainCon)
        ' Only the first customer row is used. With no match, no address lines are written and the
        ' bill title follows the top row directly.
        If reader.Read Then
            custname = "------------------------------------------------------------"
            ' Appending "" turns a DBNull column into an empty string, so blank checks work on
            ' null fields too.
            custname = reader("cuscode") & ""
            If Trim(custname) <> "" Then
                ' The code goes through Val before padding to 46 characters, so "0042" shows as
                ' "42", and a code starting with letters shows as "0".
                custname = LSet(Val(Trim(custname)), 46)
                ' Each output line uses the same steps: grow the grid by one row, make the new
                ' last row current, then write into column 0. Each address part is written only
                ' when it is not blank, so missing parts leave no empty rows.
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = custname
            End If
            custname = reader("cusname") & ""
            If Trim(custname) <> "" Then
                custname = LSet(Trim(custname), 46)
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = custname
            End If
            ' Door number and first address line are joined by a space; after Trim, a row appears
            ' if either one has text.
            custname = reader("doorno") & " " & reader("add1") & ""
            If Trim(custname) <> "" Then
                custname = LSet(Trim(custname), 46)
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = custname
            End If
            custname = reader("add2") & ""
            If Trim(custname) <> "" Then
                custname = LSet(Trim(custname), 46)
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = custname
            End If
            custname = reader("add3") & ""
            If Trim(custname) <> "" Then
                custname = LSet(Trim(custname), 46)
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = custname
            End If
            custname = reader("area") & ""
            If Trim(custname) <> "" Then
                custname = LSet(Trim(custname), 46)
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = custname
            End If
            ' The dash is added only when a pincode exists, for example "Town" and "600001" give
            ' "Town-600001", while a missing pincode gives just "Town".
            custname = reader("city") & IIf(Trim(reader("pincode") & "") = "", "", "-") & reader("pincode") & ""
            If Trim(custname) <> "" Then
                custname = LSet(Trim(custname), 46)
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = custname
            End If
            ' Phone and cell are joined by a space; a row appears if either one has text.
            custname = reader("phone") & " " & reader("cell") & ""
            If Trim(custname) <> "" Then
                custname = LSet(Trim(custname), 46)
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = custname
            End If
        End If
        ' The reader is closed before the variable is reused for the bill query.
        reader.Close()

        ' Uses the same bill filters as the customer lookup, but passes yearcontrol as a
        ' parameter. A correlated subquery adds SchemeName from the vehiclescheme table in
        ' conset.MAINDB, using the first scheme with the row's schemecode, or NULL if there is
        ' none. The table name has no database prefix, so it resolves in the database of
        ' conset.TranCon.
        custname = "select (select top 1 schemename from " & conset.MAINDB & ".Dbo.vehiclescheme where schemecode=s.schemecode) SchemeName,* from TravelsBill S  with (nolock) where refno=" & Val(REFNO) & " and RecIssNo=" & Val(billtyp) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & IDATE.ToString("dd/MMM/yyyy") & "' "
        constr = New SqlClient.SqlCommand(custname, conset.TranCon)
        constr.Parameters.AddWithValue("@yearcontrol", Trim(rbls))
        ' Zero is ConnectionState.Closed. Any other state is closed first so that Open always
        ' starts from a closed connection.
        If constr.Connection.State <> 0 Then constr.Connection.Close()
        constr.Connection.Open()
        constr.ExecuteNonQuery()
        reader = constr.ExecuteReader
        K = 9
        LineRecount = 0
        ' Each matching bill row becomes one block of lines. LineRecount limits the title, order
        ' line and dashed rule to the first row only.
        While reader.Read
            If LineRecount = 0 Then
                ' This row is left blank as a gap before the title.
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                custname = "TRAVELS BILL"
                ' Any non-blank OrderNo switches the title, and the same test decides whether the
                ' order date and number line is written.
                If Trim(reader("OrderNo") & "") <> "" Then
                    custname = "TRAVELS ORDER BILL"
                End If
                ' Centres the title in 46 characters. "TRAVELS BILL" has 12 characters, giving
                ' (46-12)/2 = 17 leading spaces; "TRAVELS ORDER BILL" has 18, giving 14.
                custname = Space(Format((46 - Len(custname)) / 2, "0")) & custname
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = custname

                If Trim(reader("OrderNo") & "") <> "" Then
                    ' "Date  : " plus an 11-character date is 19 characters, so right-aligning to
                    ' 20 adds one leading space. The order number is left-aligned to 27 in column
                    ' 3.
                    TARR(0) = RSet("Date  : " & Format(reader("OrderDate"), "dd/MMM/yyyy"), 20)
                    TARR(1) = LSet("OrdNo: " & Trim(reader("orderNo")), 27)

                    C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                    C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)

                End If

                custname = "------------------------------------------------------------"
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = custname
            End If
            LineRecount += 1
            ' Matching is case-insensitive: "y" or "Y" shows "AC", and anything else, including
            ' blank, shows "NON AC" in column 3 of the scheme row.
            TARR(2) = IIf(UCase(Trim(reader("acnonac") & "")) = "Y", "AC", "NON AC")
            custname = "Scheme Name : " & Trim(reader("Schemename") & "")
            C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = custname
            C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(2)


            custname = Trim(reader("StartPlace") & "")
            TARR(0) = LSet(custname, 23)
            custname = Trim(reader("endPlace") & "")
            TARR(1) = LSet(custname, 22)

            ' Adding two rows and writing to the last one leaves a blank row between the scheme
            ' line and the start/end places.
            C1FlexGrid2.Rows.Count += 2 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
            C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)

            ''KM
            custname = "KM : "

            ' The from, to and total kilometre values each go through Val and are right-aligned to
            ' 11 in columns 1 to 3, so a blank or null reading shows as "0".
            custname = Val(reader("frkm") & "")
            TARR(0) = RSet(custname, 11)
            custname = Val(reader("tokm") & "")
            TARR(1) = RSet(custname, 11)
            custname = Val(reader("km") & "")
            custname = RSet(custname, 11)
            C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = ("KiloMeter ")
            C1FlexGrid2(C1FlexGrid2.Row, 1) = TARR(0)
            C1FlexGrid2(C1FlexGrid2.Row, 2) = TARR(1)
            C1FlexGrid2(C1FlexGrid2.Row, 3) = custname

            ''Start Amount
            custname = "Start Amount"
            ' The charge lines all follow this pattern: the label is left-aligned to 35, and the
            ' value goes through Val and is right-aligned to 11 without fixed decimals, so 1500.50
            ' shows as "1500.5" after five spaces.
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("Startamt") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            ' Val ignores the padding spaces, so a zero, blank or non-numeric amount writes no row
            ' for that charge.
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
            End If

            ''Amount
            custname = "Amount"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("amount") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
            End If
            ''
            custname = "Excess Amount"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("ExAmount") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
            End If
            ''
            custname = "Driver Bata"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("DriverBata") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
            End If

            ''Toll Gate 
            custname = "Toll Gate "
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("TollGateAmt") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
            End If
            ''Halt
            custname = "Halt"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("Halt") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
            End If
            ''Extras 
            custname = "Extras"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("Extras") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
            End If
            ''Oil 
            custname = "Oil"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("OilAmt") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
            End If

            ''Total Amount 
            custname = "Total Amount"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("TotalAmt") & "")
            TARR(1) = RSet(custname, 11)
            If (Val(TARR(1)) <> 0) Then
                ' Adding two rows here leaves a blank row above Total Amount, which is written
                ' only when non-zero.
                C1FlexGrid2.Rows.Count += 2 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
            End If

            ''Advance
            custname = "Advance"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("Advance") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
                ' From Advance onward, each printed amount is followed by an extra empty row. The
                ' current row is not moved, so the next line lands below that gap.
                C1FlexGrid2.Rows.Count += 1
            End If
            ''Net Amount 
            custname = "Net Amount"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("NetAmt") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
                C1FlexGrid2.Rows.Count += 1
            End If
            ''Offer Amt 
            custname = "Offer Amt"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("OfferAmt") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
                C1FlexGrid2.Rows.Count += 1
            End If
            ''DISCOUNT
            custname = "Discount"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("Discount") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
                C1FlexGrid2.Rows.Count += 1
            End If
            ''Received 
            custname = "Received"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("Receive") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
                C1FlexGrid2.Rows.Count += 1
            End If

            ''Balance 
            custname = "Balance"
            TARR(0) = LSet(custname, 35)
            custname = Val(reader("BalAmt") & "")
            TARR(1) = RSet(custname, 11)
            custname = TARR(0) & TARR(1)
            If (Val(TARR(1)) <> 0) Then
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(1)
                C1FlexGrid2.Rows.Count += 1
            End If

            ''OilDetail
            If (Val(Trim(reader("OilAmt") & "")) <> 0 Or Val(Trim(reader("WaitingAmt") & "")) <> 0 Or Val(Trim(reader("ExAmountHrs") & "")) <> 0 Or Val(Trim(reader("ExAmountKM") & "")) <> 0) Then
                custname = "Details"
                TARR(0) = LSet(custname, 10)
                custname = "KM/Hrs"
                TARR(1) = RSet(custname, 7)
                custname = "Allowed"
                TARR(2) = RSet(custname, 8)
                custname = "Excess"
                TARR(3) = RSet(custname, 7)
                custname = "Rate"
                TARR(4) = RSet(custname, 7)
                custname = "Amount"
                TARR(5) = RSet(custname, 9)
                C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                C1FlexGrid2(C1FlexGrid2.Row, 1) = TARR(1) : C1FlexGrid2(C1FlexGrid2.Row, 2) = TARR(2)
                C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(3) : C1FlexGrid2(C1FlexGrid2.Row, 4) = TARR(4)
                ' Every row in the table, the header included, is followed by an empty row.
                C1FlexGrid2(C1FlexGrid2.Row, 5) = TARR(5) : C1FlexGrid2.Rows.Count += 1
                custname = "KILO METER"
                TARR(0) = LSet(custname, 10)

                custname = Trim(reader("KM") & "")
                ' A zero or blank figure shows as an empty cell instead of 0.00; other figures get
                ' two decimals, so 12.5 becomes "12.50" and is right-aligned to 7 to match the
                ' header width.
                TARR(1) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                custname = Trim(reader("freekm") & "")
                TARR(2) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 8)
                custname = Trim(reader("Exkm") & "")
                TARR(3) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                custname = Trim(reader("ExAmtPerKM") & "")
                TARR(4) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                custname = Trim(reader("ExAmountKM") & "")
                TARR(5) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 9)
                custname = TARR(0) & TARR(1) & TARR(2) & TARR(3) & TARR(4) & TARR(5)
                ' Val of the padded amount text is 0 for an empty cell, which suppresses the row.
                If Val(TARR(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                    C1FlexGrid2(C1FlexGrid2.Row, 1) = TARR(1) : C1FlexGrid2(C1FlexGrid2.Row, 2) = TARR(2)
                    C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(3) : C1FlexGrid2(C1FlexGrid2.Row, 4) = TARR(4)
                    C1FlexGrid2(C1FlexGrid2.Row, 5) = TARR(5) : C1FlexGrid2.Rows.Count += 1
                End If

                custname = "HOURS"
                TARR(0) = LSet(custname, 10)

                custname = Trim(reader("Hrs") & "")
                TARR(1) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                custname = Trim(reader("freeHrs") & "")
                TARR(2) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 8)
                custname = Trim(reader("ExHrs") & "")
                TARR(3) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                custname = Trim(reader("ExAmtPerHrs") & "")
                TARR(4) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                custname = Trim(reader("ExAmountHrs") & "")
                TARR(5) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 9)
                custname = TARR(0) & TARR(1) & TARR(2) & TARR(3) & TARR(4) & TARR(5)
                If Val(TARR(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                    C1FlexGrid2(C1FlexGrid2.Row, 1) = TARR(1) : C1FlexGrid2(C1FlexGrid2.Row, 2) = TARR(2)
                    C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(3) : C1FlexGrid2(C1FlexGrid2.Row, 4) = TARR(4)
                    C1FlexGrid2(C1FlexGrid2.Row, 5) = TARR(5) : C1FlexGrid2.Rows.Count += 1
                End If

                custname = "WAIT_HOURS"
                TARR(0) = LSet(custname, 10)

                custname = Trim(reader("WaitingHrs") & "")
                TARR(1) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                ' Waiting has no allowed or excess figures, so empty strings produce blank padded
                ' cells and the other columns stay aligned under the header.
                custname = ""
                TARR(2) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 8)
                custname = ""
                TARR(3) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                custname = Trim(reader("WaitingAmtPerHrs") & "")
                TARR(4) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                custname = Trim(reader("WaitingAmt") & "")
                TARR(5) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 9)
                custname = TARR(0) & TARR(1) & TARR(2) & TARR(3) & TARR(4) & TARR(5)
                If Val(TARR(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                    C1FlexGrid2(C1FlexGrid2.Row, 1) = TARR(1) : C1FlexGrid2(C1FlexGrid2.Row, 2) = TARR(2)
                    C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(3) : C1FlexGrid2(C1FlexGrid2.Row, 4) = TARR(4)
                    C1FlexGrid2(C1FlexGrid2.Row, 5) = TARR(5) : C1FlexGrid2.Rows.Count += 1
                End If

                custname = "OILDETAIL"
                TARR(0) = LSet(custname, 10)

                ' Under the shared header, the oil row puts oil kilometres in the KM/Hrs column,
                ' leaves Allowed blank, and puts litres, rate and amount in the Excess, Rate and
                ' Amount columns.
                custname = Trim(reader("OilKM") & "")
                TARR(1) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                custname = ""
                TARR(2) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 8)
                custname = Trim(reader("OilLtr") & "")
                TARR(3) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                custname = Trim(reader("OilRate") & "")
                TARR(4) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 7)
                custname = Trim(reader("OilAmt") & "")
                TARR(5) = RSet(IIf(Val(custname) = 0, "", Format(Val(custname), "0.00")), 9)
                custname = TARR(0) & TARR(1) & TARR(2) & TARR(3) & TARR(4) & TARR(5)
                If Val(TARR(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0)
                    C1FlexGrid2(C1FlexGrid2.Row, 1) = TARR(1) : C1FlexGrid2(C1FlexGrid2.Row, 2) = TARR(2)
                    C1FlexGrid2(C1FlexGrid2.Row, 3) = TARR(3) : C1FlexGrid2(C1FlexGrid2.Row, 4) = TARR(4)
                    C1FlexGrid2(C1FlexGrid2.Row, 5) = TARR(5) : C1FlexGrid2.Rows.Count += 1
                End If
                K += 1

                ' This repeats the condition that opened the table, so it holds whenever it is
                ' reached and adds one more blank row after the table.
                If (Val(Trim(reader("OilAmt") & "")) <> 0 Or Val(Trim(reader("WaitingAmt") & "")) <> 0 Or Val(Trim(reader("ExAmountHrs") & "")) <> 0 Or Val(Trim(reader("ExAmountKM") & "")) <> 0) Then
                    C1FlexGrid2.Rows.Count += 1
                End If
            End If

        End While
        reader.Close()
        ' A blank row separates the last bill block from the footer line.
        C1FlexGrid2.Rows.Count += 1
        ' Uses the same filters and parameter as the bill query, with a subquery for OperName from
        ' the Operator table in conset.MAINDB where oper_code equals the row's upstaff. Only the
        ' first returned row is used for the footer.
        custname = "select (select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where oper_code=S.upstaff) OperName,* from TravelsBill S  with (nolock) where refno=" & Val(REFNO) & " and RecIssNo=" & Val(billtyp) & " and yearcontrol=@yearcontrol and isnull(de,'')<>'Y' and rdate='" & IDATE.ToString("dd/MMM/yyyy") & "' "
        constr = New SqlClient.SqlCommand(custname, conset.TranCon)
        constr.Parameters.AddWithValue("@yearcontrol", Trim(rbls))
        If constr.Connection.State <> 0 Then constr.Connection.Close()
        constr.Connection.Open()
        constr.ExecuteNonQuery()
        reader = constr.ExecuteReader
        If reader.Read Then
            custname = ""
            ' Each footer field defaults to an empty string and is replaced only when its column
            ' is not null.
            If Not IsDBNull(reader("CashCountercode")) Then custname = reader("CashCountercode")
            TARR(0) = custname
            custname = ""
            ' Uses a 24-hour clock, so a 2:05 PM update time shows as "14:05".
            If Not IsDBNull(reader("UPTIME")) Then custname = Format(reader("UPTIME"), "HH:mm")
            TARR(1) = custname
            custname = ""
            If Not IsDBNull(reader("OperName")) Then custname = reader("OperName")
            ' The footer puts the counter code in column 0, the time in column 1 and the operator
            ' name in column 3, all on one row.
            C1FlexGrid2.Rows.Count += 1 : C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1 : C1FlexGrid2(C1FlexGrid2.Row, 0) = TARR(0) : C1FlexGrid2(C1FlexGrid2.Row, 1) = TARR(1) : C1FlexGrid2(C1FlexGrid2.Row, 3) = custname

        End If

        reader.Close()
        ' Keeps the normal path from falling into the handler below.
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Err.Description = ""
        ' File number 1 may still be open if the error happened while reading the file.
        conset.SKFileClose(1)
        ' The reader is still Nothing if the error came before the first query, for example when
        ' the file is missing, so it is checked before closing.
        If Not reader Is Nothing AndAlso Not reader.IsClosed Then reader.Close()
    End Sub

End Class
