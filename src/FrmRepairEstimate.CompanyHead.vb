' Prints the header block of a repair estimate or purchase invoice as plain text lines written to
' file number 1, the output channel opened for printing. Print40col selects one of two layouts.
' Both look up the customer whose code sits in the first row of DataSalView and print name and
' address lines. Both then print a title and the bill number and date, and the wider layout also
' prints the item column headings. Many lines depend on conset.compcode, compared after trimming
' and upper-casing.
Imports System.Data.SqlClient
Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Requires file number 1 to be open, DataSalView to have a row 0, and PrnBillNo, PrnBillDate
    ''' and PURCHASE to be set before the call, since all are read here and not checked.
    ''' </summary>
    Private Sub CompanyHead()
        Dim i As Integer
        Dim RowRead As SqlClient.SqlDataReader
        Dim PrnStr As String = ""
        Dim k As Integer
        ' When Print40col is False, the block runs down the left margin and ends with column
        ' headings; otherwise it goes to the Else branch at the end.
        If Print40col = False Then
            
            ' Two company codes get a fixed heading instead of conset.COM, and SRILJ leaves PrnStr
            ' empty, so only the control codes are printed for it.
            If UCase(Trim(conset.compcode)) = "ANNAI" Then
                PrnStr = "NORTHGATE FINANCE"
            ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
                PrnStr = "RIVERBEND FINANCE"
            ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then

            Else
                PrnStr = conset.COM
            End If
            
            ' For SRRE0 the company name line is left out entirely.
            If (UCase(Trim(conset.compcode)) = "SRRE0") Then


            Else
                PrintLine(1, Chr(14) & PrnStr & Chr(18))  'Company Name

            End If

            ' Val turns the grid cell into a number, so an empty or non-numeric cell queries
            ' customer code 0.
            RowRead = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)

            PrintLine(1, "")
            ' Only the first matching row is read. With no row, no customer lines are printed and
            ' the counter i keeps its default of 0.
            If RowRead.Read = True Then
                'Printing Customer Details
                i = 0
                i = i + 1
                ' LSet left-aligns and pads or cuts each customer line to exactly 38 characters,
                ' so long names are truncated.
                PrnStr = LSet("Mr/Ms : " & RowRead("Cusname") & "", 38)
                PrintLine(1, Chr(27) & Chr(18) & PrnStr)
                ' The door number and its ", " separator appear only when DoorNo is not blank, and
                ' the line is skipped when both parts are blank.
                PrnStr = LSet(IIf(Trim(RowRead("DoorNo") & "") = "", "", RowRead("DoorNo") & ", ") & IIf(Trim(RowRead("add1") & "") = "", "", RowRead("add1") & ""), 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & PrnStr)
                End If
                PrnStr = LSet(IIf(Trim(RowRead("add2") & "") = "", "", RowRead("add2") & ""), 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & PrnStr)
                End If
                PrnStr = LSet(IIf(Trim(RowRead("add3") & "") = "", "", RowRead("add3") & ""), 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & PrnStr)
                End If
                PrnStr = LSet(IIf(Trim(RowRead("area") & "") = "", "", RowRead("area") & ""), 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & PrnStr)
                End If
                ' The hyphen is always present, so this city-pincode line is printed even when
                ' both fields are empty.
                PrnStr = LSet(RowRead("city") & "" & "-" & RowRead("Pincode") & "", 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & PrnStr)
                End If
                PrnStr = LSet(RowRead("Cell") & "", 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & PrnStr)
                End If
            End If
            RowRead.Close()
            PrintLine(1, "----------------------------------------------")
            Dim ColoumnText(10) As String
            If PURCHASE = False Then
                PrnStr = "REPAIR ESTIMATE"
            Else
                PrnStr = "PURCHASE INVOICE"
            End If
            ' Centres the title in about 22 columns: "REPAIR ESTIMATE" has 15 characters, so
            ' (22-15)/2 = 3.5, which rounds to 4 spaces, and the result is padded to 26.
            ColoumnText(1) = LSet(Space(Val(22 - Len(PrnStr)) / 2) & Trim(PrnStr), 26)
            PrintLine(1, Chr(14) & ColoumnText(1))
            i = i + 1
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                ColoumnText(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                ColoumnText(0) = LSet(PrnBillNo, 20)
            End If
            ColoumnText(0) = "Delivery Est No : "
            ColoumnText(1) = LSet(Trim(PrnBillNo), 11)
            ColoumnText(2) = LSet(Trim(PrnBillDate), 12)
            ' Listed codes print the label, the 11-wide number and the 12-wide date back to back.
            ' Other codes put " Date : " before the trimmed date.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & ColoumnText(0) & ColoumnText(1) & ColoumnText(2))
            Else
                PrintLine(1, Chr(18) & ColoumnText(0) & ColoumnText(1) & " Date : " & Trim(ColoumnText(2)))
            End If
            PrintLine(1, "----------------------------------------------")
            ' These codes head the last column "Amount" and all others head it "Weight". The other
            ' three headings are the same in both cases.
            If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Then
                ColoumnText(0) = LSet("No", 3)
                ColoumnText(1) = LSet("Description", 25)
                ColoumnText(2) = RSet("Pieces", 7)
                ColoumnText(3) = RSet("Amount", 9)
            Else
                ColoumnText(0) = LSet("No", 3)
                ColoumnText(1) = LSet("Description", 25)
                ColoumnText(2) = RSet("Pieces", 7)
                ColoumnText(3) = RSet("Weight", 9)
            End If
            ' The heading widths 3 + 25 + 7 + 9 give a 44-character row.
            PrintLine(1, ColoumnText(0) & ColoumnText(1) & ColoumnText(2) & ColoumnText(3))
            PrintLine(1, "----------------------------------------------")
            i = i + 5
            i = 13
        Else

            ' Same customer lookup as the other layout, with the same handling of empty or
            ' non-numeric codes.
            RowRead = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            PrintLine(1, "")
            ' Only the nine listed codes get a fixed shop name and address block above the
            ' customer lines.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then

                PrintLine(1, Chr(27) & Chr(14) & "BRIGHTSTONE GEMS")
                PrintLine(1, Chr(27) & Chr(18) & "No.12/4, Near Clock Tower,")
                PrintLine(1, Chr(27) & Chr(18) & "Market Street,")
                PrintLine(1, "Old Town, SAMPLETOWN - 600 000.")
            End If
            'Printing Customer Details
            If RowRead.Read = True Then
                i = 0
                i = i + 1
                PrnStr = LSet("Mr/Ms : " & RowRead("Cusname") & "", 38)

                ' Each customer line is pushed 42 spaces to the right, so the details sit in the
                ' right half of the wide line.
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & PrnStr)
                PrnStr = LSet(IIf(Trim(RowRead("DoorNo") & "") = "", "", RowRead("DoorNo") & ", ") & IIf(Trim(RowRead("add1") & "") = "", "", RowRead("add1") & ""), 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & PrnStr)
                End If
                PrnStr = LSet(IIf(Trim(RowRead("add2") & "") = "", "", RowRead("add2") & ""), 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & PrnStr)
                End If
                PrnStr = LSet(IIf(Trim(RowRead("add3") & "") = "", "", RowRead("add3") & ""), 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & PrnStr)
                End If
                PrnStr = LSet(IIf(Trim(RowRead("area") & "") = "", "", RowRead("area") & ""), 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & PrnStr)
                End If
                PrnStr = LSet(RowRead("city") & "" & "-" & RowRead("Pincode") & "", 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & PrnStr)
                End If
                PrnStr = LSet(RowRead("Cell") & "", 38)
                If Not Trim(PrnStr) = "" Then
                    i = i + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & PrnStr)
                End If
            End If
            RowRead.Close()
            ' Pads the block to a fixed height so the title always lands on the same row. If three
            ' customer lines printed, i is 3 and five blank lines follow. With no customer row,
            ' eight blank lines follow. Since i is at most 7 here, at least one blank line is
            ' printed.
            For k = i To 7
                PrintLine(1, "")
                i = i + 1
            Next
            Dim ColoumnText(10) As String
            If PURCHASE = False Then
                PrnStr = "REPAIR DELIVERY ESTIMATE"
            Else
                PrnStr = "PURCHASE INVOICE"
            End If
            i = i + 1
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                ColoumnText(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                ColoumnText(0) = LSet(PrnBillNo, 20)
            End If
            ' Centres the title in 43 columns: "REPAIR DELIVERY ESTIMATE" has 24 characters, so
            ' (43-24)/2 = 9.5, which rounds to 10 spaces. "PURCHASE INVOICE" has 16 characters, so
            ' 13.5 rounds to 14 spaces.
            ColoumnText(1) = LSet(Space(Val(43 - Len(PrnStr)) / 2) & Trim(PrnStr), 43)
            ColoumnText(2) = LSet(Trim(PrnBillDate), 12)
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & ColoumnText(0) & ColoumnText(1) & ColoumnText(2))
            Else
                ' Codes outside the list get a 5-space indent and the bare 20-wide bill number
                ' without the "BILL NO : " label.
                PrintLine(1, Chr(18) & Space(5) & ColoumnText(0) & ColoumnText(1) & ColoumnText(2))
            End If
            ' Three blank lines separate the header from the item rows printed after it, and no
            ' column headings are printed in this layout.
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            
            i = i + 5
            i = 13
        End If
    End Sub
End Class
