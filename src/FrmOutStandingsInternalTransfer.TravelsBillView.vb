' Shows a travels bill as text rows in the second flex grid on this form. ViewShowTravels reads
' five colon-separated header values from SupTravelsPrint.txt in SKCurDir. It then runs three
' queries on the same bill filter: the customer for the address block, every matching TravelsBill
' row for the charges, and the first row again with the operator name for the footer. Each grid
' row is added by growing Rows.Count and writing space-padded strings into fixed columns. Any
' runtime error goes to one handler that shows the message and closes whatever reader or
' connection is still open.
#Region "Imports"

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.Object
Imports System.Security.Cryptography

#End Region
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

#Region "VIEW SHOW TRAVELS SUBFORM"

    ''' <summary>
    ''' Takes no parameters. Its inputs are the header file, SKCurDir, TRANDB, MAINDB, MainCon and
    ''' TranCon. Its only output is the content of C1FlexGrid2, which it rebuilds from scratch on
    ''' each call.
    ''' </summary>
    Private Sub ViewShowTravels()
        Dim Cmpcod, RecIssNo As Double
        Dim RecDate, BillDate As Date
        Dim cnt As Integer
        Dim Tbstr, Combo2Str, [Cstr], Tmpstr, BillNo As String
        Dim RecCon, IssCon, CusCon As SqlDataReader
        Dim BillCon As SqlDataReader
        Dim Bobj As SqlClient.SqlCommand
        Dim Templine, TotalAmt, TQty As Double
        Dim DammyStr() As String
        Dim RecNo As Integer

        Tbstr = ""


        ' This is set before the file is opened, so a missing or unreadable header file also
        ' reaches Err_Renamed. Rows already written to the grid stay on screen after an error.
        On Error GoTo Err_Renamed

        ' Six slots, 0 to 5, one for each grid column. The detail table fills all six; the other
        ' rows use slots 0 to 2.
        ReDim DammyStr(5)

        Templine = 0
        RecNo = 0
        Dim FreeKM, FreeHrs, ExKm, ExHrs, ExAmtPerKM, OilTotltrs, OilRate, TotalOilAmt, ExAmtPerhrs, ExamountKM, ExamountHrs As Double
        Dim KM, KM1, KM2, HR1, HR2, WaightHrs, WaightAmt, TotalHalTamt As Double


        FreeHrs = 0
        ExHrs = 0
        KM = 0
        KM1 = 0
        KM2 = 0
        HR1 = 0
        HR2 = 0
        TotalAmt = 0

        FreeKM = 0
        ExKm = 0
        OilTotltrs = 0
        ExamountHrs = 0
        ExamountKM = 0
        ExAmtPerKM = 0
        OilRate = 0
        TotalHalTamt = 0
        TotalOilAmt = 0
        Templine = 0
        WaightHrs = 0
        WaightAmt = 0


        ' The header file is read line by line. Only the first five lines are used, and any
        ' further lines are read and ignored.
        FileOpen(1, SKCurDir & "\SupTravelsPrint.txt", OpenMode.Input, OpenAccess.Read, _
        OpenShare.Default, Len(1))

        cnt = 0
        Tmpstr = ""
        ' A file with fewer than five lines leaves the missing values at their defaults: zero for
        ' the numbers, an empty string for Tmpstr, and the default Date for BillDate. The queries
        ' then run with those values.
        While Not EOF(1)
            cnt = cnt + 1
            conset.ap = LineInput(1)
            If cnt = 1 Then
                ' Each value is the text after the first colon, so a value may itself contain
                ' colons. A line with no colon gives InStr = 0, and Mid from position 1 returns
                ' the whole line. For example, "No:125" yields 125. Text that cannot convert to
                ' Double raises an error here.
                RecIssNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf cnt = 2 Then
                ' The first line's value is later matched against the refno column, and this
                ' second line's value against the RecIssNo column.
                Cmpcod = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf cnt = 3 Then
                BillNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf cnt = 4 Then
                ' Tmpstr holds the yearcontrol value. Its quotes are doubled where it is put into
                ' each query.
                Tmpstr = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf cnt = 5 Then
                BillDate = CDate(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
                ' Converting to a dd/MMM/yyyy string and back drops any time of day, so RecDate is
                ' midnight of the bill date. The rdate filters below are built from this same
                ' string form.
                RecDate = BillDate.ToString("dd/MMM/yyyy")
            End If
        End While
        FileClose(1)

        ' Clear followed by Rows.Count = 1 leaves only the fixed top row. Every row added later
        ' goes below it, and the grid is rebuilt completely on each call.
        C1FlexGrid2.Clear()

        ' Column 0 carries labels and address lines, and column 3 carries most values. Columns 1,
        ' 2, 4 and 5 are filled only by the kilometre row, the detail table and the footer.
        C1FlexGrid2.Rows.Count = 1
        C1FlexGrid2.Cols.Count = 6
        C1FlexGrid2.Width = 575
        C1FlexGrid2.Cols.Item(0).Width = 250
        C1FlexGrid2.Cols.Item(1).Width = 75
        C1FlexGrid2.Cols.Item(2).Width = 75
        C1FlexGrid2.Cols.Item(3).Width = 150
        C1FlexGrid2.Cols.Item(4).Width = 75
        C1FlexGrid2.Cols.Item(5).Width = 75

        'styles
        Dim cs As C1.Win.C1FlexGrid.CellStyle = Nothing
        cs = C1FlexGrid2.Styles.Add("Yellow")
        cs.BackColor = System.Drawing.Color.Yellow

        'header
        CusCon = SKDATA("Select * from customer  with (nolock) where CusCode=" & _
        "(Select top 1 cusCode from " & TRANDB & ".Dbo.TravelsBill S  with (nolock) where refno=" & Val(RecIssNo) & " and RecIssNo=" & Val(Cmpcod) & " and yearcontrol='" & Replace(Trim(Tmpstr), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RecDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        ' The customer is found through a subquery: the cusCode of the first TravelsBill row in
        ' TRANDB matching refno, RecIssNo, yearcontrol, rdate and de not 'Y'. If no bill matches,
        ' Read returns False and no address block is written.
        If CusCon.Read Then

            Tbstr = "------------------------------------------------------------"
            ' Appending "" turns a database null into an empty string, so Trim never sees DBNull.
            ' The same idiom is used on every column read below.
            Tbstr = CusCon.Item("cuscode") & ""

            If Trim(Tbstr) <> "" Then
                ' Val drops leading zeros and stops at the first non-numeric character, so "0042"
                ' shows as 42. LSet pads with spaces on the right to 46 characters, or cuts longer
                ' text to 46.
                Tbstr = LSet(Val(Trim(Tbstr)), 46)
                ' Every row is added the same way: grow Rows.Count by one, make the new last row
                ' current, then write into its cells. Blank address parts are skipped, so the
                ' block has no empty lines.
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Tbstr
            End If

            Tbstr = CusCon.Item("cusname") & ""

            If Trim(Tbstr) <> "" Then
                Tbstr = LSet(Trim(Tbstr), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Tbstr
            End If

            ' Door number and first address line share one row. Because of the Trim check, the row
            ' appears if either part has text.
            Tbstr = CusCon.Item("doorno") & " " & CusCon.Item("add1") & ""
            If Trim(Tbstr) <> "" Then
                Tbstr = LSet(Trim(Tbstr), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Tbstr
            End If

            Tbstr = CusCon.Item("add2") & ""
            If Trim(Tbstr) <> "" Then
                Tbstr = LSet(Trim(Tbstr), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Tbstr
            End If

            Tbstr = CusCon.Item("add3") & ""
            If Trim(Tbstr) <> "" Then
                Tbstr = LSet(Trim(Tbstr), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Tbstr
            End If

            Tbstr = CusCon.Item("area") & ""
            If Trim(Tbstr) <> "" Then
                Tbstr = LSet(Trim(Tbstr), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Tbstr
            End If

            ' The dash is added only when the pincode is non-blank. City A with pin 123456 gives
            ' "A-123456"; with no pin it gives just "A".
            Tbstr = CusCon.Item("city") & IIf(Trim(CusCon.Item("pincode") & "") = "", "", "-") & CusCon.Item("pincode") & ""
            If Trim(Tbstr) <> "" Then
                Tbstr = LSet(Trim(Tbstr), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Tbstr
            End If

            Tbstr = CusCon.Item("phone") & " " & CusCon.Item("cell") & ""
            If Trim(Tbstr) <> "" Then
                Tbstr = LSet(Trim(Tbstr), 46)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Tbstr
            End If
        End If
        ' The customer reader is closed before the bill queries start. The error handler closes it
        ' too if the sub fails while it is still open.
        CusCon.Close()


        'Details  

        Tbstr = "select (select top 1 schemename from " & MAINDB & ".Dbo.vehiclescheme where schemecode=s.schemecode) SchemeName,* from TravelsBill S  with (nolock) where refno=" & Val(RecIssNo) & " and RecIssNo=" & Val(Cmpcod) & " and yearcontrol='" & Replace(Trim(Tmpstr), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RecDate.ToString("dd/MMM/yyyy") & "' "

        ' TravelsBill is not qualified by database name here, so it is read through whatever
        ' database TranCon opens. The scheme name is looked up in MAINDB.
        Bobj = New SqlClient.SqlCommand(Tbstr, TranCon)
        ' State 0 is ConnectionState.Closed. Any other state is closed first, so Open always
        ' starts from a closed connection.
        If Bobj.Connection.State <> 0 Then Bobj.Connection.Close()
        Bobj.Connection.Open()
        Bobj.ExecuteNonQuery()
        BillCon = Bobj.ExecuteReader
        cnt = 9
        RecNo = 0
        ' Each matching bill row produces one block of rows: scheme, places, kilometres, the
        ' amounts, and the optional detail table.
        While BillCon.Read
            ' The title, the order line and the dashed rule are written only for the first bill
            ' row. Both the title and the order line are therefore decided by that row's OrderNo.
            If RecNo = 0 Then
                ' This row is left empty as a spacer above the title; the title goes into the next
                ' row.
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                Tbstr = "TRAVELS BILL"
                If Trim(BillCon.Item("OrderNo") & "") <> "" Then Tbstr = "TRAVELS ORDER BILL"
                ' The title is centred in 46 characters. "TRAVELS BILL" has 12 characters, giving
                ' (46 - 12) / 2 = 17 leading spaces. "TRAVELS ORDER BILL" has 18, giving 14.
                Tbstr = Space(Format((46 - Len(Tbstr)) / 2, "0")) + Tbstr
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Tbstr
                cnt = cnt + 1


                If Trim(BillCon.Item("OrderNo") & "") <> "" Then
                    ' "Date  : " is 8 characters and a dd/MMM/yyyy date with an English month is
                    ' 11 more. RSet to 20 therefore adds one leading space.
                    DammyStr(0) = RSet("Date  : " + Format(BillCon.Item("OrderDate"), "dd/MMM/yyyy"), 20)
                    DammyStr(1) = LSet("OrdNo: " + Trim(BillCon.Item("orderNo")), 27)
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)


                End If
                Tbstr = "------------------------------------------------------------"
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Tbstr

            End If
            RecNo = RecNo + 1


            ' acnonac is trimmed and compared in upper case. Only Y gives "AC"; any other value,
            ' including null, gives "NON AC" in column 3 of the scheme row.
            DammyStr(2) = IIf(UCase(Trim(BillCon.Item("acnonac") & "")) = "Y", "AC", "NON AC")
            Tbstr = "Scheme Name : " & Trim(BillCon.Item("Schemename") & "")
            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
            C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = Tbstr
            C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(2)

            'Headers
            Tbstr = Trim(BillCon.Item("StartPlace") & "")
            DammyStr(0) = LSet(Tbstr, 23)
            Tbstr = Trim(BillCon.Item("endPlace") & "")
            DammyStr(1) = LSet(Tbstr, 22)

            ' Growing by two leaves an empty row between the scheme row and the start/end place
            ' row.
            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 2
            C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
            C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
            C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)

            'KiloMeter 
            Tbstr = "KM : "
            Tbstr = Val(BillCon.Item("frkm") & "")
            ' The start, end and total kilometre readings are right-aligned in 11 characters. This
            ' row is always written; a null reading shows as 0, because Val of an empty string is
            ' 0.
            DammyStr(0) = RSet(Tbstr, 11)
            Tbstr = Val(BillCon.Item("tokm") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = Val(BillCon.Item("km") & "")
            Tbstr = RSet(Tbstr, 11)
            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
            C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = "KiloMeter "
            C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = DammyStr(0)
            C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = DammyStr(1)
            C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Tbstr



            'Start  Amount 
            Tbstr = "Start Amount"
            ' Every amount line from here to Balance has the same shape: the label is padded to
            ' 35, the value is run through Val and right-aligned in 11, and the row is added only
            ' when the value is nonzero. Val skips the leading spaces, so a Startamt of 1500 pads
            ' to "       1500", reads back as 1500 and is shown; 0 or null is left out.
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("Startamt") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
            End If

            'Amount 
            Tbstr = "Amount"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("amount") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
            End If


            'Excess Amount

            Tbstr = "Excess Amount"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("ExAmount") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
            End If

            'Driver Bata

            Tbstr = "Driver Bata"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("DriverBata") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
            End If

            'Toll Gate 

            Tbstr = "Toll Gate "
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("TollGateAmt") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
            End If

            Tbstr = "Halt"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("Halt") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
            End If

            Tbstr = "Extras"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("Extras") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
            End If
            Tbstr = "Oil"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("OilAmt") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
            End If


            'Total  Amount 
            Tbstr = "Total Amount"
            ' Growing by two leaves an empty row above Total Amount, which sets it apart from the
            ' charges above.
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("TotalAmt") & "")
            DammyStr(1) = RSet(Tbstr, 11)

            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 2
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
            End If

            'Advance 
            Tbstr = "Advance"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("Advance") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
                ' From Advance down to Balance, each line that is written is followed by an extra
                ' empty row. Those lines come out spaced apart, while the charge lines above are
                ' packed together.
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If


            Tbstr = "Net Amount"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("NetAmt") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If


            'Offer Amt 
            Tbstr = "Offer Amt"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("OfferAmt") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If


            'Discount 

            Tbstr = "Discount"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("Discount") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If

            Tbstr = "Received"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("Receive") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If

            Tbstr = "Balance"
            DammyStr(0) = LSet(Tbstr, 35)
            Tbstr = Val(BillCon.Item("BalAmt") & "")
            DammyStr(1) = RSet(Tbstr, 11)
            Tbstr = DammyStr(0) + DammyStr(1)
            If Val(DammyStr(1)) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1

                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(1)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If


            ' The detail table is written only when at least one of oil, waiting, excess-hours or
            ' excess-kilometre amounts is nonzero. Its header row is followed by an empty row.
            If Val(Trim(BillCon.Item("OilAmt") & "")) <> 0 Or _
            Val(Trim(BillCon.Item("WaitingAmt") & "")) <> 0 Or _
            Val(Trim(BillCon.Item("ExAmountHrs") & "")) <> 0 Or _
            Val(Trim(BillCon.Item("ExAmountKM") & "")) <> 0 Then
                Tbstr = "Details"
                ' The widths 10, 7, 8, 7, 7 and 9 match the widths used for the value lines below,
                ' so labels and numbers line up under their headings.
                DammyStr(0) = LSet("" + Tbstr, 10)
                Tbstr = "KM/Hrs"
                DammyStr(1) = RSet(Tbstr, 7)
                Tbstr = "Allowed"
                DammyStr(2) = RSet(Tbstr, 8)
                Tbstr = "Excess"
                DammyStr(3) = RSet(Tbstr, 7)
                Tbstr = "Rate"
                DammyStr(4) = RSet(Tbstr, 7)
                Tbstr = "Amount"
                DammyStr(5) = RSet(Tbstr, 9)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = DammyStr(1)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = DammyStr(2)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(3)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 4) = DammyStr(4)
                C1FlexGrid2.Item(C1FlexGrid2.Row, 5) = DammyStr(5)
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1

                'KM
                Tbstr = "KILO METER"
                DammyStr(0) = LSet("" + Tbstr, 10)

                Tbstr = Trim(BillCon.Item("KM") & "")
                ' A zero or blank value gives an empty cell; anything else gets two decimals. 250
                ' becomes " 250.00" in width 7. RSet keeps only the leftmost characters of a
                ' longer string, so 12345 formats as "12345.00" and is cut to "12345.0".
                DammyStr(1) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                Tbstr = Trim(BillCon.Item("freekm") & "")
                DammyStr(2) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 8)

                Tbstr = Trim(BillCon.Item("Exkm") & "")
                DammyStr(3) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                Tbstr = Trim(BillCon.Item("ExAmtPerKM") & "")
                DammyStr(4) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                Tbstr = Trim(BillCon.Item("ExAmountKM") & "")
                DammyStr(5) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 9)

                Tbstr = DammyStr(0) + DammyStr(1) + DammyStr(2) + DammyStr(3) + DammyStr(4) + DammyStr(5)
                ' Each detail line is written only when its amount cell is nonzero. A zero amount
                ' was formatted as blank, and Val of blank spaces is 0. So the kilometre line
                ' appears only when ExAmountKM is nonzero, even if other columns hold values.
                If Val(DammyStr(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = DammyStr(1)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = DammyStr(2)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(3)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 4) = DammyStr(4)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 5) = DammyStr(5)
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                End If

                'HOURS
                Tbstr = "HOURS"
                DammyStr(0) = LSet("" + Tbstr, 10)

                Tbstr = Trim(BillCon.Item("Hrs") & "")
                DammyStr(1) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                Tbstr = Trim(BillCon.Item("freeHrs") & "")
                DammyStr(2) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 8)

                Tbstr = Trim(BillCon.Item("ExHrs") & "")
                DammyStr(3) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                Tbstr = Trim(BillCon.Item("ExAmtPerHrs") & "")
                DammyStr(4) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                Tbstr = Trim(BillCon.Item("ExAmountHrs") & "")
                DammyStr(5) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 9)

                Tbstr = DammyStr(0) + DammyStr(1) + DammyStr(2) + DammyStr(3) + DammyStr(4) + DammyStr(5)
                If Val(DammyStr(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = DammyStr(1)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = DammyStr(2)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(3)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 4) = DammyStr(4)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 5) = DammyStr(5)
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                End If


                'WAIT_HOURS
                Tbstr = "WAIT_HOURS"
                DammyStr(0) = LSet("" + Tbstr, 10)

                Tbstr = Trim(BillCon.Item("WaitingHrs") & "")
                DammyStr(1) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                ' Tbstr is empty, so Val gives 0 and the Allowed cell for waiting hours is always
                ' blank. The same happens for Excess just below.
                Tbstr = ""
                DammyStr(2) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 8)

                Tbstr = ""
                DammyStr(3) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                Tbstr = Trim(BillCon.Item("WaitingAmtPerHrs") & "")
                DammyStr(4) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                Tbstr = Trim(BillCon.Item("WaitingAmt") & "")
                DammyStr(5) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 9)

                Tbstr = DammyStr(0) + DammyStr(1) + DammyStr(2) + DammyStr(3) + DammyStr(4) + DammyStr(5)
                If Val(DammyStr(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = DammyStr(1)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = DammyStr(2)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(3)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 4) = DammyStr(4)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 5) = DammyStr(5)
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                End If

                'OILDETAIL
                Tbstr = "OILDETAIL"
                DammyStr(0) = LSet("" + Tbstr, 10)

                ' On the oil line, OilKM sits in the KM/Hrs column, OilLtr in the Excess column
                ' and OilRate in the Rate column.
                Tbstr = Trim(BillCon.Item("OilKM") & "")
                DammyStr(1) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                ' Empty input again, so the Allowed cell of the oil line is always blank.
                Tbstr = ""
                DammyStr(2) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 8)

                Tbstr = Trim(BillCon.Item("OilLtr") & "")
                DammyStr(3) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                Tbstr = Trim(BillCon.Item("OilRate") & "")
                DammyStr(4) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 7)

                Tbstr = Trim(BillCon.Item("OilAmt") & "")
                DammyStr(5) = RSet(IIf(Val(Tbstr) = 0, "", Format(Val(Tbstr), "0.00")), 9)

                Tbstr = DammyStr(0) + DammyStr(1) + DammyStr(2) + DammyStr(3) + DammyStr(4) + DammyStr(5)
                If Val(DammyStr(5)) <> 0 Then
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                    C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = DammyStr(1)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 2) = DammyStr(2)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = DammyStr(3)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 4) = DammyStr(4)
                    C1FlexGrid2.Item(C1FlexGrid2.Row, 5) = DammyStr(5)
                    C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
                End If

            End If
            cnt = cnt + 1


            ' Same test as the one that opened the detail table. It adds one more empty row after
            ' a bill block that had a table, which separates it from the next block.
            If Val(Trim(BillCon.Item("OilAmt") & "")) <> 0 Or _
            Val(Trim(BillCon.Item("WaitingAmt") & "")) <> 0 Or _
            Val(Trim(BillCon.Item("ExAmountHrs") & "")) <> 0 Or _
            Val(Trim(BillCon.Item("ExAmountKM") & "")) <> 0 Then
                C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            End If

        End While
        ' Empty row between the last bill block and the footer line.
        C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
        'Supervisor
        Tbstr = "select (select top 1 OperName from " & MAINDB & ".Dbo.Operator where oper_code=S.upstaff) OperName,* from TravelsBill S  with (nolock) where refno=" & Val(RecIssNo) & " and RecIssNo=" & Val(Cmpcod) & " and yearcontrol='" & Replace(Trim(Tmpstr), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RecDate.ToString("dd/MMM/yyyy") & "' "
        ' The bill filter is repeated, this time with the name of the operator whose code is
        ' stored in upstaff, looked up in MAINDB.
        Bobj = New SqlClient.SqlCommand(Tbstr, TranCon)
        ' The connection goes through the same close-and-reopen as before the details query, so
        ' this command starts on a freshly opened connection.
        If Bobj.Connection.State <> 0 Then Bobj.Connection.Close()
        Bobj.Connection.Open()
        Bobj.ExecuteNonQuery()
        BillCon = Bobj.ExecuteReader
        ' Only the first matching row feeds the footer. With no match, nothing is written.
        If BillCon.Read Then
            Tbstr = ""
            ' Here nulls are tested explicitly against DBNull instead of appending "". A null
            ' counter code, time or operator name leaves its cell empty.
            If BillCon.Item("CashCountercode") IsNot System.DBNull.Value Then Tbstr = BillCon.Item("CashCountercode")
            DammyStr(0) = Tbstr

            Tbstr = ""
            ' Only the hour and minute of UPTIME are shown, in 24-hour form.
            If BillCon.Item("UPTIME") IsNot System.DBNull.Value Then Tbstr = Format(BillCon.Item("UPTIME"), "HH:mm")
            DammyStr(1) = Tbstr

            Tbstr = ""
            If BillCon.Item("OperName") IsNot System.DBNull.Value Then Tbstr = BillCon.Item("OperName")

            C1FlexGrid2.Rows.Count = C1FlexGrid2.Rows.Count + 1
            C1FlexGrid2.Row = C1FlexGrid2.Rows.Count - 1
            ' The footer puts the counter code in column 0, the time in column 1 and the operator
            ' name in column 3.
            C1FlexGrid2.Item(C1FlexGrid2.Row, 0) = DammyStr(0)
            C1FlexGrid2.Item(C1FlexGrid2.Row, 1) = DammyStr(1)
            C1FlexGrid2.Item(C1FlexGrid2.Row, 3) = Tbstr
        End If

        ' On success the reader and connection are closed here and the sub exits before the
        ' handler. The header file was already closed right after it was read.
        BillCon.Close()
        Bobj.Connection.Close()
        Exit Sub
Err_Renamed:
        ' Every failure in the sub ends here: a bad header value, a query error, or a grid error.
        ' The message is shown and the remaining cleanup still runs.
        MsgBox(Err.Description)
        Err.Description = ""
        ' Each object is tested for Nothing and for its open state, because the error may come
        ' before it is created or after it is closed.
        If CusCon IsNot Nothing AndAlso Not CusCon.IsClosed Then CusCon.Close()
        If BillCon IsNot Nothing AndAlso Not BillCon.IsClosed Then BillCon.Close()
        If Bobj IsNot Nothing AndAlso Bobj.Connection.State <> 0 Then Bobj.Connection.Close()
SKip_Renamed:
        ' File number 1 is the number the header file was opened under. This covers an error
        ' raised while that file was still open.
        SKFileClose(1)

    End Sub


#End Region
End Class
