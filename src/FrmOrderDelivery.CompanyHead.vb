' Prints the heading of an order delivery or purchase invoice to the output file opened as number
' 1, which the caller must open beforehand. Print40col picks one of two layouts. When it is False,
' a narrow 46-column block is printed: a company banner chosen by company code, the customer
' address, the document title, numbers and rates, and the column captions. When it is True, a wide
' layout is printed instead: the address sits at column 43, blank lines pad it to a fixed height,
' and a single title line follows. Both layouts read the first row of DataSalView.
Imports System.Data.SqlClient

Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the bill number, date, PURCHASE flag and grid values that must already be set on the
    ''' form. The grid must have at least one row, because every read uses row index 0.
    ''' </summary>
    Private Sub CompanyHead()
        Dim i As SqlDataReader
        Dim N As String
        Dim L, k As Integer
        N = ""
        ' The narrow layout centres lines on a 46-character width and uses a 20-character width
        ' for the banner name.
        If Print40col = False Then
            ' Company codes are compared trimmed and upper-cased, so stored values that differ
            ' only in spacing or case still match.
            If UCase(Trim(conset.compcode)) = "ANNAI" Then
                N = "SUNRISE FINANCE"
                PrintLine(1, Chr(14) & N & Chr(18))
            ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
                N = "RIVERSIDE CREDIT"
                PrintLine(1, Chr(14) & N & Chr(18))
            ElseIf UCase(Trim(conset.compcode)) = "AEJ12" Then
                N = "MAPLE GEMS"
                PrintLine(1, Chr(27) + "! " + Space(Format((20 - Len(Trim(N))) / 2, "0")) & Trim(N) & Chr(27) + "!" + Chr(2))
                N = "12/34-A, Sample Plaza,"
                ' Centring pads by half the free width. For "12/34-A, Sample Plaza," (22
                ' characters), (46 - 22) / 2 = 12 leading spaces.
                PrintLine(1, Space(Format((46 - Len(Trim(N))) / 2, "0")) & Trim(N))
                N = "Example Street (OPP),"
                PrintLine(1, Space(Format((46 - Len(Trim(N))) / 2, "0")) & Trim(N))
                N = "SAMPLETOWN - 000 001."
                PrintLine(1, Space(Format((46 - Len(Trim(N))) / 2, "0")) & Trim(N))
                N = "PHONE : 0000 - 0000000"
                PrintLine(1, Space(Format((46 - Len(Trim(N))) / 2, "0")) & Trim(N))
                N = "GSTIN : 00XXXXX0000X0XX"
                PrintLine(1, Space(Format((46 - Len(Trim(N))) / 2, "0")) & Trim(N))
                PrintLine(1, "----------------------------------------------")
            ElseIf UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Then
                N = "MAPLE GEMS"
                PrintLine(1, Chr(27) + "! " + Space(Format((20 - Len(Trim(N))) / 2, "0")) & Trim(N) & Chr(27) + "!" + Chr(2))
                N = "12/34-A, Sample Plaza,"
                PrintLine(1, Space(Format((46 - Len(Trim(N))) / 2, "0")) & Trim(N))
                N = "Example Street (OPP),"
                PrintLine(1, Space(Format((46 - Len(Trim(N))) / 2, "0")) & Trim(N))
                N = "SAMPLETOWN - 000 001."
                PrintLine(1, Space(Format((46 - Len(Trim(N))) / 2, "0")) & Trim(N))
                N = "PHONE : 0000 - 0000000"
                PrintLine(1, Space(Format((46 - Len(Trim(N))) / 2, "0")) & Trim(N))
                PrintLine(1, "----------------------------------------------")
            Else
                ' Any company code not listed above falls back to the name held in conset.COM.
                N = conset.COM
                PrintLine(1, Chr(14) & N & Chr(18))
            End If

            ' Val turns the grid's customer code into a number, so a blank or non-numeric code
            ' becomes 0. If no customer row matches, the address block is skipped.
            i = conset.SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            PrintLine(1, "")
            ' Appending "" to each field turns a DBNull column into an empty string. LSet pads or
            ' truncates each line to exactly 38 characters.
            If i.Read = True Then
                k = 0
                k = k + 1
                N = LSet("Mr/Ms : " & i("Cusname") & "", 38)
                PrintLine(1, Chr(27) & Chr(18) & N)
                N = LSet(IIf(Trim(i("DoorNo") & "") = "", "", i("DoorNo") & ", ") & IIf(Trim(i("add1") & "") = "", "", i("add1") & ""), 38)
                ' Door number and first address line share one line, and the comma appears only
                ' when a door number exists. The line is printed only if the result is not blank.
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & N)
                N = LSet(IIf(Trim(i("add2") & "") = "", "", i("add2") & ""), 38)
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & N)
                N = LSet(IIf(Trim(i("add3") & "") = "", "", i("add3") & ""), 38)
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & N)
                N = LSet(IIf(Trim(i("area") & "") = "", "", i("area") & ""), 38)
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & N)
                ' This line always holds at least the "-" separator, so it is printed whenever a
                ' customer row was found, even with empty city and pincode.
                N = LSet(i("city") & "" & "-" & i("Pincode") & "", 38)
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & N)
                N = LSet(i("Cell") & "", 38)
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & N)
            End If
            PrintLine(1, "----------------------------------------------")
            Dim Buyerpnl(10) As String
            If PURCHASE = False Then
                N = "ORDER DELIVERY"
            Else
                N = "PURCHASE INVOICE"
            End If
            ' Centres the title in a 22-character field. "ORDER DELIVERY" (14 characters) gets (22
            ' - 14) / 2 = 4 spaces, and "PURCHASE INVOICE" (16 characters) gets 3.
            Buyerpnl(1) = LSet(Space((Val(22 - Len(N))) / 2) & Trim(N), 26)
            PrintLine(1, Chr(14) & Buyerpnl(1))
            k = k + 1
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                Buyerpnl(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                Buyerpnl(0) = LSet(PrnBillNo, 20)
            End If
            ' The order number line appears only when the grid's OrderNos cell is not blank.
            If Trim(DataSalView.Item("OrderNos", 0).Value & "") <> "" Then PrintLine(1, Chr(18) & "Order No    : " & Trim(DataSalView.Item("OrderNos", 0).Value & ""))
            Buyerpnl(0) = "Delivery No : "
            Buyerpnl(1) = LSet(Trim(PrnBillNo), 11)
            Buyerpnl(2) = LSet(Trim(PrnBillDate), 12)
            ' For the listed company codes the date follows the bill number with no label. Other
            ' codes get a " Date  : " caption before the trimmed date.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & Buyerpnl(0) & Buyerpnl(1) & Buyerpnl(2))
            Else
                PrintLine(1, Chr(18) & Buyerpnl(0) & Buyerpnl(1) & " Date  : " & Trim(Buyerpnl(2)))
            End If
            Buyerpnl(0) = "Rate   Gold : "
            Buyerpnl(1) = LSet(Format(DataSalView.Item("GRATE", 0).Value, "0.00"), 11)
            ' The silver rate passes through Val, so a blank cell prints as 0.00. The gold rate is
            ' formatted directly from the cell value.
            Buyerpnl(2) = LSet(Format(Val(DataSalView.Item("SRATE", 0).Value), "0.00"), 12)
            PrintLine(1, Chr(18) & Buyerpnl(0) & Buyerpnl(1) & " Silver: " & Trim(Buyerpnl(2)))
            PrintLine(1, "----------------------------------------------")
            Buyerpnl(0) = LSet("No", 3)
            Buyerpnl(1) = LSet("Description", 25)
            Buyerpnl(2) = RSet("Pieces", 7)
            Buyerpnl(3) = RSet("Weight", 9)
            PrintLine(1, "Details/Wt     Wast    VA       Pcs   Amount")
            PrintLine(1, "----------------------------------------------")
            k = k + 5
            k = 13
            Exit Sub
        Else
            ' The wide layout runs the same customer lookup, but it prints the address indented by
            ' 42 spaces.
            i = conset.SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            PrintLine(1, "")

            ' Only the listed company codes get the fixed banner, and those banner lines are not
            ' counted in k.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(27) & Chr(14) & "ORCHID GEMS")
                PrintLine(1, Chr(27) & Chr(18) & "No.1/1, Near Town Hall,")
                PrintLine(1, Chr(27) & Chr(18) & "Example Avenue,")
                PrintLine(1, "Central Square, SAMPLECITY - 000 002.")
            End If

            ' k counts the address lines printed, starting at 1 for the name line. The padding
            ' loop below relies on this count.
            If i.Read = True Then
                k = 0
                k = k + 1
                N = LSet("Mr/Ms : " & i("Cusname") & "", 38)
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & N)
                N = LSet(IIf(Trim(i("DoorNo") & "") = "", "", i("DoorNo") & ", ") & IIf(Trim(i("add1") & "") = "", "", i("add1") & ""), 38)
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & N)
                N = LSet(IIf(Trim(i("add2") & "") = "", "", i("add2") & ""), 38)
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & N)
                N = LSet(IIf(Trim(i("add3") & "") = "", "", i("add3") & ""), 38)
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & N)
                N = LSet(IIf(Trim(i("area") & "") = "", "", i("area") & ""), 38)
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & N)
                N = LSet(i("city") & "" & "-" & i("Pincode") & "", 38)
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & N)
                N = LSet(i("Cell") & "", 38)
                If Trim(N) <> "" Then k = k + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & N)
            End If
            ' Pads the address block to a fixed height. VB evaluates the loop bounds once, so
            ' raising k inside the loop does not change the iteration count. With a name and city
            ' line, k = 2 and six blank lines follow. With no customer row, k stays 0 and eight
            ' blank lines follow. When k is already above 7, no padding is added.
            For L = k To 7
                PrintLine(1, "")
                k = k + 1
            Next
            Dim Buyerpnl(10) As String
            If PURCHASE = False Then
                N = "ORDER DELIVERY"
            Else
                N = "PURCHASE INVOICE"
            End If
            k = k + 1
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                Buyerpnl(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                Buyerpnl(0) = LSet(PrnBillNo, 20)
            End If
            ' Centres the title in 43 characters. For "PURCHASE INVOICE", (43 - 16) / 2 = 13.5,
            ' and Space converts that to 14 by rounding half to even.
            Buyerpnl(1) = LSet(Space((Val(43 - Len(N))) / 2) & Trim(N), 43)
            Buyerpnl(2) = LSet(Trim(PrnBillDate), 12)
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & Buyerpnl(0) & Buyerpnl(1) & Buyerpnl(2))
            Else
                ' Codes outside the list get a 5-space indent before the bill number, title and
                ' date.
                PrintLine(1, Chr(18) & Space(5) & Buyerpnl(0) & Buyerpnl(1) & Buyerpnl(2))
            End If
            ' Three blank lines separate the heading from the lines printed after it.
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            k = k + 5
            k = 13
            Exit Sub
        End If

    End Sub
End Class
