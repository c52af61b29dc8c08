' Prints the heading block of an order-delivery or purchase-invoice slip to file number 1, which
' must already be open when CompanyHead runs. The customer code comes from the first row of
' DataSalView, its Customer record is read through conset.SKDATA on conset.MainCon, and the
' PURCHASE flag picks the title. Print40col chooses between two layouts: a narrow one with the
' company name, a left-aligned address and a ruled column heading, and a wide one with the address
' pushed right and padded to a fixed depth. conset.compcode selects the company name, letterhead
' and bill-number format throughout.
Imports System.Data.SqlClient
Imports OBVITO.ClsMain.Temp

Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes the header lines in printing order; ii counts the customer lines printed so far, and
    ''' the wide layout uses that count to pad the block to a fixed height.
    ''' </summary>
    Private Sub CompanyHead()
        Dim ii As Integer
        Dim Rssql1 As SqlDataReader
        Dim Aol As String = ""
        ' Narrow layout: name and address start at the left margin, and the heading ends with a
        ' ruled column header.
        If Print40col = False Then

            ' Company codes are trimmed and upper-cased before comparing, so ' kgl12' matches
            ' KGL12. For SRILJ no branch sets Aol, so the name line carries only the control
            ' codes.
            If UCase(Trim(conset.compcode)) = "SOLRERA" Then
                Aol = "NORTHWIND FINANCE"
            ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
                Aol = "RIVERSIDE CREDIT"
            ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then

            Else
                Aol = conset.COM
            End If

            ' The company name is wrapped in printer control characters; in the ESC/P set, Chr(14)
            ' selects double-width text for the line.
            PrintLine(1, Chr(14) + Aol + Chr(18))
            ' Val keeps only the leading number of the grid's customer code, so '12A' queries
            ' cuscode=12 and a blank cell queries cuscode=0.
            Rssql1 = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            PrintLine(1, "")
            ' An address field prints only if it is non-blank after trimming; LSet pads or cuts
            ' each line to 38 characters, so a long field cannot run past the column.
            If Rssql1.Read() Then

                ii = 0
                ii = ii + 1
                Aol = LSet("Mr/Ms : " & Rssql1!Cusname & "", 38)

                PrintLine(1, Chr(27) + Chr(18) + Aol)
                ' Door number and first address line share one line, joined by ', ' only when the
                ' door number is present: '7' and 'Main Rd' give '7, Main Rd', and a blank door
                ' number gives just 'Main Rd'.
                Aol = LSet(IIf(Trim(Rssql1.Item("DoorNo") & "") = "", "", Rssql1.Item("DoorNo") & "" & ", ") & IIf(Trim(Rssql1.Item("add1") & "") = "", "", Rssql1.Item("add1") & ""), 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) + Chr(18) + Aol)
                End If
                Aol = LSet(IIf(Trim(Rssql1.Item("add2") & "") = "", "", Rssql1.Item("add2") & ""), 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) + Chr(18) + Aol)
                End If

                Aol = LSet(IIf(Trim(Rssql1.Item("add3") & "") = "", "", Rssql1.Item("add3") & ""), 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) + Chr(18) + Aol)
                End If
                Aol = LSet(IIf(Trim(Rssql1.Item("area") & "") = "", "", Rssql1.Item("area") & ""), 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) + Chr(18) + Aol)
                End If
                ' The hyphen means this line is never blank, so it prints even when city and
                ' pincode are both empty, as a lone '-'.
                Aol = LSet(Rssql1.Item("city") & "" & "-" & Rssql1.Item("Pincode") & "", 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) + Chr(18) + Aol)
                End If
                Aol = LSet(Rssql1.Item("Cell") & "", 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) + Chr(18) + Aol)
                End If
            End If

            PrintLine(1, "----------------------------------------------")
            Dim Scol(10) As String
            If PURCHASE = False Then
                Aol = "ORDER DELIVERY"
            Else
                Aol = "PURCHASE INVOICE"
            End If

            ' Centres the title in a 22-character field before padding it to 26: 'ORDER DELIVERY'
            ' has 14 characters, so (22-14)/2 gives 4 leading spaces, and 'PURCHASE INVOICE' gives
            ' 3.
            Scol(1) = LSet(Space(Val(22 - Len(Aol)) / 2) & Trim(Aol), 26)
            PrintLine(1, Chr(14) & Scol(1))
            ii = ii + 1

            ' These compcodes get a labelled bill number padded to 25; every other company gets
            ' the bare number padded to 20.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or _
                                          UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or _
                                          UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                Scol(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                Scol(0) = LSet(PrnBillNo, 20)
            End If

            If Trim(DataSalView.Item("OrderNos", 0).Value & "") <> "" Then
                PrintLine(1, Chr(18) & "Order No    : " & Trim(DataSalView.Item("OrderNos", 0).Value & ""))
            End If

            ' Delivery line: the bill number is padded to 11 and the date to 12. The listed
            ' companies get the two run together, and the others get a ' Date : ' label before the
            ' trimmed date.
            Scol(0) = "Delivery No : "
            Scol(1) = LSet(Trim(PrnBillNo), 11)
            Scol(2) = LSet(Trim(PrnBillDate), 12)
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or _
                                          UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or _
                                          UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & Scol(0) & Scol(1) & Scol(2))
            Else
                PrintLine(1, Chr(18) & Scol(0) & Scol(1) & " Date : " & Trim(Scol(2)))
            End If
            PrintLine(1, "----------------------------------------------")
            Scol(0) = LSet("No", 3)
            Scol(1) = LSet("Description", 25)
            Scol(2) = RSet("Pieces", 7)
            Scol(3) = RSet("Weight", 9)
            PrintLine(1, "Details/Wt     Wast    VA       Pcs   Amount")
            PrintLine(1, "----------------------------------------------")
            ii = ii + 5
            ii = 13
        Else
            ' Wide layout: each customer line starts after 42 spaces, at column 43, leaving the
            ' left half for the letterhead that the listed companies print first.
            Rssql1 = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            PrintLine(1, "")

            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or _
                                          UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or _
                                          UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                ' Fixed four-line letterhead for the listed compcodes; other companies print none
                ' here.
                PrintLine(1, Chr(27) & Chr(14) & "STAR ORNAMENTS")
                PrintLine(1, Chr(27) & Chr(18) & "No.12/4, Market Street,")
                PrintLine(1, Chr(27) & Chr(18) & "Main Bazaar Road,")
                PrintLine(1, "Central Square, SAMPLETOWN - 600 000.")

            End If

            If Rssql1.Read() Then

                ii = 0

                ii = ii + 1
                Aol = LSet("Mr/Ms : " & Rssql1!Cusname & "", 38)
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & Aol)

                Aol = LSet(IIf(Trim(Rssql1.Item("DoorNo") & "") = "", "", Rssql1.Item("DoorNo") & "" & ", ") & IIf(Trim(Rssql1.Item("add1") & "") = "", "", Rssql1.Item("add1") & ""), 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & Aol)
                End If

                Aol = LSet(IIf(Trim(Rssql1.Item("add2") & "") = "", "", Rssql1.Item("add2") & ""), 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & Aol)
                End If

                Aol = LSet(IIf(Trim(Rssql1.Item("add3") & "") = "", "", Rssql1.Item("add3") & ""), 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & Aol)
                End If
                Aol = LSet(IIf(Trim(Rssql1.Item("area") & "") = "", "", Rssql1.Item("area") & ""), 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & Aol)
                End If
                Aol = LSet(Rssql1.Item("city") & "" & "-" & Rssql1.Item("Pincode") & "", 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & Aol)
                End If

                Aol = LSet(Rssql1.Item("Cell") & "", 38)
                If Trim(Aol) <> "" Then
                    ii = ii + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & Aol)
                End If

            End If

            Dim abc As Integer
            ' Pads with blank lines so a short customer block fills 8 rows. With 3 customer lines
            ' ii is 3 and the loop prints 5 blanks; with no customer row ii is still 0 and it
            ' prints 8; at 8 or more it prints none.
            For abc = ii To 7
                PrintLine(1, "")
                ii = ii + 1
            Next


            Dim Scol(10) As String
            If PURCHASE = False Then
                Aol = "ORDER DELIVERY"
            Else
                Aol = "PURCHASE INVOICE"
            End If

            ii = ii + 1

            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or _
                                          UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or _
                                          UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                Scol(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                Scol(0) = LSet(PrnBillNo, 20)
            End If
            ' Centres the title across 43 characters. The halved value is rounded to even when
            ' passed to Space, so 'ORDER DELIVERY' gets (43-14)/2 = 14.5, which becomes 14 leading
            ' spaces, and 'PURCHASE INVOICE' gets 13.5, which becomes 14.
            Scol(1) = LSet(Space(Val(43 - Len(Aol)) / 2) & Trim(Aol), 43)
            Scol(2) = LSet(Trim(PrnBillDate), 12)
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or _
                                          UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or _
                                          UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & Scol(0) & Scol(1) & Scol(2))
            Else
                ' The 5-space indent plus the 20-character bill field fills the same 25 columns as
                ' the labelled field above, so title and date start in the same columns in both
                ' cases.
                PrintLine(1, Chr(18) & Space(5) & Scol(0) & Scol(1) & Scol(2))
            End If
            ' Three blank lines separate the heading from whatever is printed next.
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            ii = ii + 5
            ii = 13


        End If
    End Sub

End Class
