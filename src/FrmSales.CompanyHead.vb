' Prints the header of a sales bill to the output opened as file number 1: an optional fixed shop
' heading, then the customer's name and address block, then one title row with the bill number, a
' centred document title and the bill date. CompanyHead reads the customer whose code is in the
' TCusCode cell of the first DataSalView row, using SKDATA on MainCon. It relies on compcode,
' Print40col, PURCHASE, PrnBillNo and PrnBillDate being set before the call. Both Print40col
' branches print the same layout, and only the False branch first sends a series of ESC-prefixed
' printer control sequences.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub CompanyHead()
        ' iVal counts the customer lines actually printed, so the padding loop can fill the block
        ' to a fixed height.
        Dim iVal As Integer
        Dim custREADER As SqlDataReader
        ' varCompanyName is reused as scratch text for every printed customer line and then for
        ' the document title.
        Dim varCompanyName As String = ""
        If Print40col = False Then
            If UCase(Trim(compcode)) = "ANNAI" Then
                varCompanyName = "CONTOSO FINANCE"
            ElseIf UCase(Trim(compcode)) = "KGL12" Then
                varCompanyName = "FABRIKAM FINANCE"
            ElseIf UCase(Trim(compcode)) = "SRILJ" Then
            Else
                varCompanyName = UCase(Trim(compcode)) & " GOLD LOAN"
            End If
            ' These ESC-prefixed control sequences are sent only when Print40col is False, before
            ' any text is written. The other branch prints no such sequences.
            PrintLine(1, CChar(Chr(27)) & Chr(67) & Chr(35))
            PrintLine(1, CChar(Chr(27)) & Chr(18))
            PrintLine(1, CChar(Chr(27)) & Chr(106) & Chr(180))
            PrintLine(1, CChar(Chr(27)) & Chr(106) & Chr(180))
            PrintLine(1, CChar(Chr(27)) & Chr(106) & Chr(Asc("Z")))
            PrintLine(1, CChar(Chr(27)) & Chr(106) & Chr(Asc("Z")))
            ' The code comes from the TCusCode cell of the first DataSalView row. Val turns a
            ' blank or non-numeric cell into 0, so the query always receives a number.
            custREADER = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
            PrintLine(1, "")
            ' Only company code SRR11 gets this fixed shop heading. Its lines are not counted in
            ' iVal.
            If UCase(Trim(compcode)) = "SRR11" Then
                PrintLine(1, CChar(Chr(27)) & CChar(Chr(14)) & "SAMPLE GEMS")
                PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & "No.1/1, Example Street,")
                PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & "Example Main Road,")
                PrintLine(1, "Example Town - 000 000.")
            End If
            ' When no customer row is found nothing is printed here and iVal stays 0, so the
            ' padding loop prints eight blank lines in place of the block.
            If custREADER.Read = True Then

                iVal = 0
                iVal = iVal + 1
                ' Each customer line is indented 42 spaces and cut or padded to 38 characters by
                ' LSet. A blank salutation becomes Mr/Ms, so an empty salutation with the name
                ' Kumar gives "Mr/Ms : Kumar".
                varCompanyName = LSet(IIf(Trim(custREADER.Item("Salutation") & "") = "", "Mr/Ms", Trim(custREADER.Item("Salutation") & "")) & " : " & custREADER.Item("Cusname") & "", 38)
                PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                ' The ", " separator is added only when a door number exists, so "12" and "Main
                ' Rd" give "12, Main Rd". A line that trims to empty is skipped and not counted.
                varCompanyName = LSet(IIf(Trim(custREADER.Item("DoorNo") & "") = "", "", custREADER.Item("DoorNo") & "" & ", ") & IIf(Trim(custREADER.Item("add1") & "") = "", "", custREADER.Item("add1") & ""), 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
                varCompanyName = LSet(IIf(Trim(custREADER.Item("add2") & "") = "", "", custREADER.Item("add2") & ""), 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
                varCompanyName = LSet(IIf(Trim(custREADER.Item("add3") & "") = "", "", custREADER.Item("add3") & ""), 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
                varCompanyName = LSet(IIf(Trim(custREADER.Item("area") & "") = "", "", custREADER.Item("area") & ""), 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
                ' The hyphen is always present, so this line is printed and counted even when city
                ' and pincode are both blank. For example, "City" and "123456" give "City-123456".
                varCompanyName = LSet(custREADER.Item("city") & "" & "-" & custREADER.Item("Pincode") & "", 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
                varCompanyName = LSet(custREADER.Item("Cell") & "", 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
            End If
            For I As Integer = iVal To 7
                PrintLine(1, "")
                iVal = iVal + 1
            Next
            Dim bLine(10) As String
            ' A purchase always prints PURCHASE INVOICE. Otherwise the view type chooses between
            ' ORDER BOOKING and TAX INVOICE.
            If Not PURCHASE Then
                If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    varCompanyName = "ORDER BOOKING"
                Else
                    varCompanyName = "TAX INVOICE"
                End If
            Else
                varCompanyName = "PURCHASE INVOICE"
            End If
            iVal = iVal + 1
            ' For these company codes the bill number gets a "BILL NO : " prefix in 25 columns.
            ' Other codes get 20 columns plus a 5-space indent when printed, so the title starts
            ' at the same column either way.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                bLine(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                bLine(0) = LSet(PrnBillNo, 20)
            End If
            ' This centres the title in 43 columns. "TAX INVOICE" has 11 characters, so (43 - 11)
            ' / 2 = 16 spaces go before it and LSet pads the rest. With the 12-column date the row
            ' is 25 + 43 + 12 = 80 columns.
            bLine(1) = LSet(Space(Val(43 - Len(varCompanyName)) / 2) & Trim(varCompanyName), 43)
            bLine(2) = LSet(Trim(PrnBillDate), 12)
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                PrintLine(1, CChar(Chr(18)) & bLine(0) & bLine(1) & bLine(2))
            Else
                PrintLine(1, CChar(Chr(18)) & Space(5) & bLine(0) & bLine(1) & bLine(2))
            End If
            ' Three blank lines separate the title row from whatever is printed next.
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            iVal = iVal + 5

            iVal = 13
            ' The reader is opened before the Read check, so it is closed here whether or not a
            ' customer was found.
            custREADER.Close()
        Else
            ' This branch prints the same header without the leading control sequences. A layout
            ' change has to be made in both branches to keep them alike.
            custREADER = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
            PrintLine(1, "")
            If UCase(Trim(compcode)) = "SRR11" Then
                PrintLine(1, CChar(Chr(27)) & CChar(Chr(14)) & "SAMPLE GEMS")
                PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & "No.1/1, Example Street,")
                PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & "Example Main Road,")
                PrintLine(1, "Example Town - 000 000.")
            End If
            ' As above, a missing customer leaves iVal at 0 and the block becomes eight blank
            ' lines.
            If custREADER.Read = True Then
                iVal = 0
                iVal = iVal + 1
                varCompanyName = LSet(IIf(Trim(custREADER.Item("Salutation") & "") = "", "Mr/Ms", Trim(custREADER.Item("Salutation") & "")) & " : " & custREADER.Item("Cusname") & "", 38)
                PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                varCompanyName = LSet(IIf(Trim(custREADER.Item("DoorNo") & "") = "", "", custREADER.Item("DoorNo") & "" & ", ") & IIf(Trim(custREADER.Item("add1") & "") = "", "", custREADER.Item("add1") & ""), 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
                varCompanyName = LSet(IIf(Trim(custREADER.Item("add2") & "") = "", "", custREADER.Item("add2") & ""), 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
                varCompanyName = LSet(IIf(Trim(custREADER.Item("add3") & "") = "", "", custREADER.Item("add3") & ""), 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
                varCompanyName = LSet(IIf(Trim(custREADER.Item("area") & "") = "", "", custREADER.Item("area") & ""), 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
                varCompanyName = LSet(custREADER.Item("city") & "" & "-" & custREADER.Item("Pincode") & "", 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
                varCompanyName = LSet(custREADER.Item("Cell") & "", 38)
                If Not Trim(varCompanyName) = "" Then
                    iVal = iVal + 1
                    PrintLine(1, CChar(Chr(27)) & CChar(Chr(18)) & Space(42) & varCompanyName)
                End If
            End If
            ' This pads the customer block to the same eight lines as the other branch, so the
            ' title row lands at the same place.
            For I As Integer = iVal To 7
                PrintLine(1, "")
                iVal = iVal + 1
            Next
            Dim bLine(10) As String
            If Not PURCHASE Then
                If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    varCompanyName = "ORDER BOOKING"
                Else
                    varCompanyName = "TAX INVOICE"
                End If
            Else
                varCompanyName = "PURCHASE INVOICE"
            End If
            iVal = iVal + 1
            ' This uses the same company list and column widths as the other branch, so both give
            ' an 80-column title row.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                bLine(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                bLine(0) = LSet(PrnBillNo, 20)
            End If
            bLine(1) = LSet(Space(Val(43 - Len(varCompanyName)) / 2) & Trim(varCompanyName), 43)
            bLine(2) = LSet(Trim(PrnBillDate), 12)
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
                Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                PrintLine(1, CChar(Chr(18)) & bLine(0) & bLine(1) & bLine(2))
            Else
                PrintLine(1, CChar(Chr(18)) & Space(5) & bLine(0) & bLine(1) & bLine(2))
            End If
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            iVal = iVal + 5

            iVal = 13
            custREADER.Close()
        End If
    End Sub
End Class
