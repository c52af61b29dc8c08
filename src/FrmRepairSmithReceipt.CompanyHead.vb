' Writes the receipt header to output file number 1, which must already be open: a company heading
' or letterhead, the customer's name and address from the Customer table, a title, and the bill
' number and date. Print40col picks a 40-column layout, which also prints a column header row, or
' a wide layout with the customer block indented 42 spaces and padded to a fixed line count. The
' company code in conset.compcode chooses the heading text and bill-number format, and PURCHASE
' chooses the title. PrnBillNo, PrnBillDate and the first row of DataSalView supply the data, so
' they must be set before the call.
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports OBVITO.ClsMain
Imports Microsoft.VisualBasic.FileIO.FileSystem
Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub CompanyHead()
        ' Counts the customer lines printed; in the wide layout it decides how many blank lines
        ' come before the title.
        Dim cnt As Integer
        Dim Addtxt As String = ""
        Dim a(10) As String
        Dim REcptTitle As String
        Dim WTCusDR As SqlDataReader
        If Print40col = False Then
            ' Company codes are trimmed and upper-cased before comparing, so case and surrounding
            ' spaces do not matter. SRILJ leaves Addtxt empty, so its heading line carries only
            ' the control characters.
            If UCase(Trim(conset.compcode)) = "ANNAI" Then
                Addtxt = "NORTHWIND FINANCE"
            ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
                Addtxt = "CONTOSO CREDIT"
            ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then
            Else
                Addtxt = conset.COM
            End If
            PrintLine(1, ChrW(14) + Addtxt + ChrW(18))
            ' Val turns the first grid row's customer code into a number, so an empty or
            ' non-numeric cell looks up code 0.
            WTCusDR = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            PrintLine(1, "")
            ' If no customer row matches, no address lines print, but the reader is still closed
            ' below.
            If WTCusDR.Read Then
                cnt = 0
                cnt = cnt + 1
                ' LSet pads or cuts each line to exactly 38 characters. A blank salutation becomes
                ' "Mr/Ms", so the line reads "Mr/Ms : " plus the name. The name line always
                ' prints; the lines after it print only when non-blank.
                Addtxt = LSet(IIf(Trim((WTCusDR("Salutation") & "")) = "", "Mr/Ms", Trim((WTCusDR("Salutation") & ""))) & " : " & (WTCusDR("Cusname") & ""), 38)
                PrintLine(1, Chr(27) + ChrW(18) + Addtxt)
                ' The ", " is added only after a non-blank door number, so an empty DoorNo leaves
                ' no leading comma.
                Addtxt = LSet(IIf(Trim((WTCusDR("DoorNo") & "")) = "", "", (WTCusDR("DoorNo") & "") & ", ") & IIf(Trim((WTCusDR("add1") & "")) = "", "", (WTCusDR("add1") & "")), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Addtxt)
                End If
                Addtxt = LSet(IIf(Trim((WTCusDR("add2") & "")) = "", "", (WTCusDR("add2") & "")), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Addtxt)
                End If
                Addtxt = LSet(IIf(Trim((WTCusDR("add3") & "")) = "", "", (WTCusDR("add3") & "")), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Addtxt)
                End If

                Addtxt = LSet(IIf(Trim((WTCusDR("area") & "")) = "", "", (WTCusDR("area") & "")), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Addtxt)
                End If

                ' The hyphen is always present, so this line is never blank after Trim and prints
                ' even when city and pincode are both empty.
                Addtxt = LSet((WTCusDR("city") & "") & "-" & (WTCusDR("Pincode") & ""), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Addtxt)
                End If

                Addtxt = LSet((WTCusDR("Cell") & ""), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Addtxt)
                End If
            End If
            WTCusDR.Close()


            PrintLine(1, "----------------------------------------")
            If PURCHASE = False Then
                REcptTitle = "REPAIR RECEIPT"
            Else
                REcptTitle = "PURCHASE INVOICE"
            End If
            ' Centres the title within 20 columns and pads it to 26. For example, "REPAIR RECEIPT"
            ' has 14 characters, and (20-14)/2 gives 3 leading spaces; "PURCHASE INVOICE" gets 2.
            a(1) = LSet(Space(Val(20 - Len(REcptTitle)) / 2) & Trim(REcptTitle), 26)
            PrintLine(1, Chr(14) + a(1))
            cnt = cnt + 1
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" _
                    Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" _
                    Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" _
                    Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                a(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                a(0) = LSet(PrnBillNo, 20)
            End If

            ' The receipt line is built from the label, the bill number padded to 10 and the date
            ' padded to 12. The listed codes print these run together; other codes get " Date : "
            ' before the trimmed date.
            a(0) = "RecptNo : "
            a(1) = LSet(Trim(PrnBillNo), 10)
            a(2) = LSet(Trim(PrnBillDate), 12)
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" _
                    Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" _
                    Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" _
                    Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & a(0) & a(1) & a(2))
            Else
                PrintLine(1, Chr(18) & a(0) & a(1) & " Date : " & Trim(a(2)))
            End If

            PrintLine(1, "----------------------------------------")
            ' The column widths 3+21+7+9 add up to the 40 columns of the dashed rules, with Pieces
            ' and Amount right-aligned.
            a(0) = LSet("No", 3)
            a(1) = LSet("Description", 21)
            a(2) = RSet("Pieces", 7)
            a(3) = RSet("Amount", 9)
            PrintLine(1, a(0) & a(1) & a(2) & a(3))
            PrintLine(1, "----------------------------------------")
            cnt = cnt + 5
            cnt = 13


        Else
            WTCusDR = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            PrintLine(1, "")
            ' These five codes get a fixed letterhead before the customer block.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, ChrW(27) + ChrW(14) + "FABRIKAM ORNAMENTS")
                PrintLine(1, ChrW(27) + ChrW(18) + "No.12/34, Near Sample Park,")
                PrintLine(1, ChrW(27) + ChrW(18) + "Example Main Road,")
                PrintLine(1, "Central Square, SAMPLETOWN - 000 000.")
            End If
            If WTCusDR.Read Then
                cnt = 0
                cnt = cnt + 1
                Addtxt = LSet(IIf(Trim((WTCusDR("Salutation") & "")) = "", "Mr/Ms", Trim((WTCusDR("Salutation") & ""))) & " : " & (WTCusDR("Cusname") & ""), 38)
                ' Space(42) moves the customer block to the right-hand part of the wide line.
                PrintLine(1, Chr(27) + ChrW(18) + Space(42) + Addtxt)
                Addtxt = LSet(IIf(Trim((WTCusDR("DoorNo") & "")) = "", "", (WTCusDR("DoorNo") & "") & ", ") & IIf(Trim((WTCusDR("add1") & "")) = "", "", (WTCusDR("add1") & "")), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Space(42) + Addtxt)
                End If
                Addtxt = LSet(IIf(Trim((WTCusDR("add2") & "")) = "", "", (WTCusDR("add2") & "")), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Space(42) + Addtxt)
                End If
                Addtxt = LSet(IIf(Trim((WTCusDR("add3") & "")) = "", "", (WTCusDR("add3") & "")), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Space(42) + Addtxt)
                End If

                Addtxt = LSet(IIf(Trim((WTCusDR("area") & "")) = "", "", (WTCusDR("area") & "")), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Space(42) + Addtxt)
                End If

                Addtxt = LSet((WTCusDR("city") & "") & "-" & (WTCusDR("Pincode") & ""), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Space(42) + Addtxt)
                End If

                Addtxt = LSet((WTCusDR("Cell") & ""), 38)
                If Trim(Addtxt) <> "" Then
                    cnt = cnt + 1
                    PrintLine(1, Chr(27) + ChrW(18) + Space(42) + Addtxt)
                End If
            End If
            WTCusDR.Close()


            Dim I As Integer
            ' Pads the header so the title lands at the same line. With 4 customer lines, cnt is
            ' 4, so four blanks print and cnt ends at 8. With no customer row, cnt is still 0 and
            ' eight blanks print. With more than 7 lines, nothing is added.
            For I = cnt To 7
                PrintLine(1, "")
                cnt = cnt + 1
            Next


            Dim RepBookng(10) As String
            If PURCHASE = False Then
                REcptTitle = "REPAIR BOOKING"
            Else
                REcptTitle = "PURCHASE INVOICE"
            End If
            cnt = cnt + 1
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                RepBookng(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                RepBookng(0) = LSet(PrnBillNo, 20)
            End If

            ' Centres the title within 43 columns. "REPAIR BOOKING" gives (43-14)/2 = 14.5, which
            ' Integer conversion rounds half-to-even to 14 spaces; "PURCHASE INVOICE" gives 13.5,
            ' which becomes 14.
            RepBookng(1) = LSet(Space(Val(43 - Len(REcptTitle)) / 2) & Trim(REcptTitle), 43)
            RepBookng(2) = LSet(Trim(PrnBillDate), 12)
            ' This list is wider than the one above. SRR69, SRR70, SRR87 and SRR88 keep the plain
            ' 20-character bill number but, like the other listed codes, print without the 5-space
            ' indent.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" _
                    Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" _
                    Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" _
                    Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & RepBookng(0) & RepBookng(1) & RepBookng(2))
            Else
                PrintLine(1, Chr(18) & Space(5) & RepBookng(0) & RepBookng(1) & RepBookng(2))
            End If
            ' Three blank lines separate the header from whatever is printed next.
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            cnt = cnt + 5
            cnt = 13


        End If
    End Sub


End Class
