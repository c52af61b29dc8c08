' Prints the header of a repair booking or purchase slip, line by line, to file number 1 through
' PrintLine, using one of two layouts chosen by Print40col. Both layouts take the customer code
' from the first row's TCusCode cell of DataSalView, look that customer up, and print the name
' followed by each address line that is not blank. They then print a centred title chosen by
' PURCHASE and a line with the bill number and date. Site-specific text and spacing are switched
' by comparing the trimmed, upper-cased conset.compcode against fixed codes. File number 1 must
' already be open for output before CompanyHead runs.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Relies on PrnBillNo, PrnBillDate, PURCHASE and Print40col being set beforehand. CompanyName
    ''' is reused as a scratch buffer for every printed line, not only for the company name.
    ''' </summary>
    Private Sub CompanyHead()

        Dim Temp As Integer
        Dim RdCusWiseLed As SqlClient.SqlDataReader
        Dim CompanyName As String = ""
        Dim PrnHead() As String
        ' The False branch prints a company line, a customer block of lines up to 38 characters
        ' each, the title, the bill line and a column header. The True branch indents the customer
        ' block and pads with blank lines instead.
        If Print40col = False Then
            If UCase(Trim(conset.compcode)) = "ANNAI" Then

                CompanyName = "SAMPLE FINANCE"

            ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
                CompanyName = "MODEL FINANCE"
            ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then

            Else
                CompanyName = conset.COM
            End If
            ' The Chr control characters are sent to the printer around the name, so the name's
            ' printed width depends on the printer.
            PrintLine(1, Chr(14) & CompanyName & Chr(18))

            ' Val turns the grid cell into a number, so a blank or non-numeric cell queries
            ' cuscode=0. Only the first row returned is read.
            RdCusWiseLed = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim((DataSalView.Item("TCusCode", 0).Value & ""))), conset.MainCon)
                PrintLine(1, "")
                If RdCusWiseLed.Read = True Then
                    Temp = 0
                    Temp = Temp + 1
                    ' A blank salutation becomes "Mr/Ms". LSet pads or cuts the line to 38
                    ' characters, so a longer name is truncated.
                    CompanyName = LSet(IIf(Trim(RdCusWiseLed("Salutation") & "") = "", "Mr/Ms", Trim(RdCusWiseLed("Salutation") & "")) & " : " & RdCusWiseLed("Cusname") & "", 38)
                    PrintLine(1, Chr(27) & Chr(18) & CompanyName)

                    ' The door number gets a trailing ", " only when it is present. When both the
                    ' door number and add1 are blank, the line trims to "" and is skipped.
                    CompanyName = LSet(IIf(Trim(RdCusWiseLed("DoorNo") & "") = "", "", RdCusWiseLed("DoorNo") & "" & ", ") & IIf(Trim(RdCusWiseLed("add1") & "") = "", "", RdCusWiseLed("add1") & ""), 38)

                    If Trim(CompanyName) <> "" Then
                        Temp = Temp + 1
                        PrintLine(1, Chr(27) & Chr(18) & CompanyName)
                    End If

                    CompanyName = LSet(IIf(Trim(RdCusWiseLed("add2") & "") = "", "", RdCusWiseLed("add2") & ""), 38)
                    If Trim(CompanyName) <> "" Then
                        Temp = Temp + 1
                        PrintLine(1, Chr(27) & Chr(18) & CompanyName)
                    End If

                    CompanyName = LSet(IIf(Trim(RdCusWiseLed("add3") & "") = "", "", RdCusWiseLed("add3") & ""), 38)
                    If Trim(CompanyName) <> "" Then
                        Temp = Temp + 1
                        PrintLine(1, Chr(27) & Chr(18) & CompanyName)
                    End If
                    CompanyName = LSet(IIf(Trim(RdCusWiseLed("area") & "") = "", "", RdCusWiseLed("area") & ""), 38)
                    If Trim(CompanyName) <> "" Then
                        Temp = Temp + 1
                        PrintLine(1, Chr(27) & Chr(18) & CompanyName)
                    End If
                    ' The hyphen is always present, so this line is never blank. When city and
                    ' pincode are both empty, it prints just "-".
                    CompanyName = LSet(RdCusWiseLed("city") & "" & "-" & (RdCusWiseLed("Pincode") & ""), 38)
                    If Trim(CompanyName) <> "" Then
                        Temp = Temp + 1
                        PrintLine(1, Chr(27) & Chr(18) & CompanyName)
                    End If
                    CompanyName = LSet(RdCusWiseLed("Phone") & "", 38)
                    If Trim(CompanyName) <> "" Then
                        Temp = Temp + 1
                        PrintLine(1, Chr(27) & Chr(18) & "Ph : " & CompanyName)
                    End If
                    CompanyName = LSet(RdCusWiseLed("Cell") & "", 38)
                    If Trim(CompanyName) <> "" Then
                        Temp = Temp + 1
                        PrintLine(1, Chr(27) & Chr(18) & "Cell : " & CompanyName)
                    End If

                End If
                ' The reader is closed on both paths, including when no customer row was found.
                RdCusWiseLed.Close()
                PrintLine(1, "----------------------------------------")


            ' ReDim gives a fresh array with indices 0 to 10 for the pieces of each heading line.
            ReDim PrnHead(10)

            If PURCHASE = False Then
                CompanyName = "REPAIR BOOKING"
            Else
                CompanyName = "PURCHASE INVOICE"
            End If
            ' This centres the title in about 20 columns. "REPAIR BOOKING" has 14 characters, so
            ' (20-14)/2 = 3 leading spaces. "PURCHASE INVOICE" has 16, giving 2. The result is
            ' then padded to 26.
            PrnHead(1) = LSet(Space(Val(20 - Len(CompanyName)) / 2) & Trim(CompanyName), 26)
            PrintLine(1, Chr(14) & PrnHead(1))
            Temp = Temp + 1

            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrnHead(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                PrnHead(0) = LSet(PrnBillNo, 20)
            End If

            PrnHead(0) = "RepairNo : "

            ' The label, the number padded to 10 and the date padded to 12 share one line. For the
            ' listed codes they are printed run together; otherwise " Date : " and the trimmed
            ' date follow the number.
            PrnHead(1) = LSet(Trim(PrnBillNo), 10)
            PrnHead(2) = LSet(Trim(PrnBillDate), 12)
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & PrnHead(0) & PrnHead(1) & PrnHead(2))
            Else
                PrintLine(1, Chr(18) & PrnHead(0) & PrnHead(1) & " Date : " & Trim(PrnHead(2)))
            End If

            PrintLine(1, "----------------------------------------")
            ' The column widths 3 + 21 + 7 + 9 add up to 40 characters.
            PrnHead(0) = LSet("No", 3)
            PrnHead(1) = LSet("Description", 21)
            PrnHead(2) = RSet("Pieces", 7)
            PrnHead(3) = RSet("Weight", 9)
            PrintLine(1, PrnHead(0) & PrnHead(1) & PrnHead(2) & PrnHead(3))
            PrintLine(1, "----------------------------------------")
            Temp = Temp + 5
            Temp = 13
        Else

        ' This is the same customer lookup as in the other branch. It runs before the optional
        ' shop address, but the reader is only read after that address is printed.
        RdCusWiseLed = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim((DataSalView.Item("TCusCode", 0).Value & ""))), conset.MainCon)
        PrintLine(1, "")
        ' For these five codes, a fixed shop name and address are printed above the customer
        ' block. These lines are not counted in Temp.
        If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then

            PrintLine(1, Chr(27) & Chr(14) & "EXAMPLE GEMS")
            PrintLine(1, Chr(27) & Chr(18) & "No.1/1, Example Street,")
            PrintLine(1, Chr(27) & Chr(18) & "Central Avenue,")
            PrintLine(1, "Market Square, SAMPLE CITY - 000 000.")
        End If

        If RdCusWiseLed.Read = True Then

            Temp = 0
            Temp = Temp + 1
            CompanyName = LSet(IIf(Trim(RdCusWiseLed("Salutation") & "") = "", "Mr/Ms", Trim(RdCusWiseLed("Salutation") & "")) & " : " & RdCusWiseLed("Cusname") & "", 38)
            ' Space(42) pushes the customer block 42 columns to the right.
            PrintLine(1, Chr(27) & Chr(18) & Space(42) & CompanyName)

            CompanyName = LSet(IIf(Trim(RdCusWiseLed("DoorNo") & "") = "", "", RdCusWiseLed("DoorNo") & "" & ", ") & IIf(Trim(RdCusWiseLed("add1") & "") = "", "", RdCusWiseLed("add1") & ""), 38)
            If Trim(CompanyName) <> "" Then
                Temp = Temp + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & CompanyName)
            End If


            CompanyName = LSet(IIf(Trim(RdCusWiseLed("add2") & "") = "", "", RdCusWiseLed("add2") & ""), 38)
            If Trim(CompanyName) <> "" Then
                Temp = Temp + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & CompanyName)
            End If

            CompanyName = LSet(IIf(Trim(RdCusWiseLed("add3") & "") = "", "", RdCusWiseLed("add3") & ""), 38)
            If Trim(CompanyName) <> "" Then
                Temp = Temp + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & CompanyName)
            End If
            CompanyName = LSet(IIf(Trim(RdCusWiseLed("area") & "") = "", "", RdCusWiseLed("area") & ""), 38)
            If Trim(CompanyName) <> "" Then
                Temp = Temp + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & CompanyName)
            End If
            CompanyName = LSet(RdCusWiseLed("city") & "" & "-" & (RdCusWiseLed("Pincode") & ""), 38)
            If Trim(CompanyName) <> "" Then
                Temp = Temp + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & CompanyName)
            End If
            CompanyName = LSet(RdCusWiseLed("Cell") & "", 38)
            If Trim(CompanyName) <> "" Then
                Temp = Temp + 1
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & CompanyName)
            End If

        End If

        RdCusWiseLed.Close()

        ' Temp counts the customer lines printed, and blank lines are added until it passes 7. For
        ' example, a name, two address lines, city and cell give Temp = 5, so three blank lines
        ' follow. If no customer row is found, Temp stays 0 and eight blank lines are printed.
        For i As Integer = Temp To 7
            PrintLine(1, "")
            Temp = Temp + 1
        Next

        ReDim PrnHead(10)

        If PURCHASE = False Then
            CompanyName = "REPAIR BOOKING"
        Else
            CompanyName = "PURCHASE INVOICE"
        End If

        Temp = Temp + 1
        If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
            PrnHead(0) = LSet("BILL NO : " & PrnBillNo, 25)
        Else
            PrnHead(0) = LSet(PrnBillNo, 20)
        End If
        ' This centres the title in 43 columns. For "REPAIR BOOKING", (43-14)/2 = 14.5; Space
        ' converts it to an Integer, and banker's rounding gives 14. "PURCHASE INVOICE" gives
        ' 13.5, which also rounds to 14.
        PrnHead(1) = LSet(Space(Val(43 - Len(CompanyName)) / 2) & Trim(CompanyName), 43)
        PrnHead(2) = LSet(Trim(PrnBillDate), 12)
        ' This list adds SRR69, SRR70, SRR87 and SRR88 to the codes tested above. Those four
        ' therefore get the 20-wide bill number without the Space(5) lead-in.
        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
            PrintLine(1, Chr(18) & PrnHead(0) & PrnHead(1) & PrnHead(2))
        Else
            PrintLine(1, Chr(18) & Space(5) & PrnHead(0) & PrnHead(1) & PrnHead(2))
        End If

        ' Three blank lines end the wide header before the item lines.
        PrintLine(1, "")
        PrintLine(1, "")
        PrintLine(1, "")

        Temp = Temp + 5
        Temp = 13
    End If
    End Sub

End Class
