' Prints the heading of a repair delivery or purchase invoice as text lines to file number 1,
' which must already be open. It reads the shared flags Print40col, PURCHASE and compcode, the
' bill number and date, and the customer code in the first row of DataSalView. It then looks up
' that customer in MainCon through SKDATA. When Print40col is False it prints a left-aligned
' layout with a company banner and an item column header. Otherwise it prints the customer block
' in the right half, pads it to a fixed height and prints a centred title row.
Imports System.Data.SqlClient
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    Sub CompanyHead()
        Dim rsCom As SqlDataReader
        Dim TMpStr As String = ""
        Dim Cnt As Integer
        ' Both branches run the same customer query, so a change to the lookup or address layout
        ' must be made twice.
        If Print40col = False Then

            ' The banner text is picked by company code, and any code not listed here falls back
            ' to COM.
            If UCase(Trim(compcode)) = "ANNAI" Then
                TMpStr = "MERIDIAN FINANCE"
            ElseIf UCase(Trim(compcode)) = "KGL12" Then
                TMpStr = "SUMMIT CREDITS"
            ElseIf UCase(Trim(compcode)) = "SRILJ" Then
                ' For SRILJ the jump skips every assignment, so TMpStr stays empty and the banner
                ' line prints only its control characters.
                GoTo aa
            Else
                TMpStr = COM
            End If

aa:
            ' SRRE0 prints no banner line at all, while every other code prints one enlarged line.
            If UCase(Trim(compcode)) = "SRRE0" Then
            Else
                PrintLine(1, Chr(14) & TMpStr & Chr(18))
            End If
            ' The customer code comes from row 0 of the grid, so the grid must have at least one
            ' row. Val turns a blank or non-numeric code into 0, and if no customer matches, Read
            ' returns False and the whole address block is left out.
            rsCom = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
            PrintLine(1, "")
            If rsCom.Read Then
                Cnt = 0
                Cnt = Cnt + 1
                TMpStr = LSet("Mr/Ms : " & rsCom.Item("Cusname") & "", 38)
                PrintLine(1, Chr(27) & Chr(18) & TMpStr)
                'ooo------ DoorNo ------------
                TMpStr = LSet(IIf(Trim(rsCom.Item("DoorNo") & "") = "", "", rsCom.Item("DoorNo") & "" & ", ") & IIf(Trim(rsCom.Item("add1") & "") = "", "", rsCom.Item("add1") & ""), 38)
                ' DoorNo and add1 share one line, joined by ", " only when DoorNo is present:
                ' DoorNo "12" and add1 "Main St" give "12, Main St". LSet pads or cuts each
                ' address line to 38 characters, and blank lines are skipped.
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & TMpStr)
                End If
                TMpStr = LSet(IIf(Trim(rsCom.Item("add2") & "") = "", "", rsCom.Item("add2") & ""), 38)
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & TMpStr)
                End If
                TMpStr = LSet(IIf(Trim(rsCom.Item("add3") & "") = "", "", rsCom.Item("add3") & ""), 38)
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & TMpStr)
                End If

                TMpStr = LSet(IIf(Trim(rsCom.Item("area") & "") = "", "", rsCom.Item("area") & ""), 38)
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & TMpStr)
                End If
                ' The hyphen is always added, so this line is never blank and prints "-" even when
                ' city and pincode are both empty.
                TMpStr = LSet(rsCom.Item("city") & "" & "-" & rsCom.Item("Pincode") & "", 38)
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & TMpStr)
                End If


                TMpStr = LSet(rsCom.Item("Cell") & "", 38)
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & TMpStr)
                End If
            End If
            rsCom.Close()
            PrintLine(1, "----------------------------------------------")
            Dim StrW(10) As String
            If PURCHASE = False Then
                TMpStr = "REPAIR DELIVERY"
            Else
                TMpStr = "PURCHASE INVOICE"
            End If
            ' The title is centred in 22 columns. "REPAIR DELIVERY" has 15 characters, so
            ' (22-15)/2 = 3.5, which Space rounds to 4, and the result is then padded to 26.
            StrW(1) = LSet(Space(Val(22 - Len(TMpStr)) / 2) & Trim(TMpStr), 26)
            PrintLine(1, Chr(14) & StrW(1))
            Cnt = Cnt + 1
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                StrW(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                StrW(0) = LSet(PrnBillNo, 20)
            End If
            StrW(0) = "Delivery No : "
            StrW(1) = LSet(Trim(PrnBillNo), 11)
            StrW(2) = LSet(Trim(PrnBillDate), 12)

            ' These company codes print the bill number and date with no "Date :" label, and every
            ' other code gets the label between them.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & StrW(0) & StrW(1) & StrW(2))
            Else
                PrintLine(1, Chr(18) & StrW(0) & StrW(1) & " Date : " & Trim(StrW(2)))
            End If
            PrintLine(1, "----------------------------------------------")

            ' Both header sets are 44 characters wide (3+25+7+9) and differ only in the last
            ' column, which is Amount for these codes and Weight for the rest.
            If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Then
                StrW(0) = LSet("No", 3)
                StrW(1) = LSet("Description", 25)
                StrW(2) = RSet("Pieces", 7)
                StrW(3) = RSet("Amount", 9)
            Else
                StrW(0) = LSet("No", 3)
                StrW(1) = LSet("Description", 25)
                StrW(2) = RSet("Pieces", 7)
                StrW(3) = RSet("Weight", 9)
            End If

            PrintLine(1, StrW(0) & StrW(1) & StrW(2) & StrW(3))
            PrintLine(1, "----------------------------------------------")
            Cnt = Cnt + 5
            Cnt = 13
        Else

            rsCom = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
            PrintLine(1, "")
            ' This group of company codes gets a fixed shop address above the customer block.
            ' Those lines are not counted in Cnt, so the padding below ignores them.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                PrintLine(1, Chr(27) & Chr(14) & "BRIGHTSTONE GEMS")
                PrintLine(1, Chr(27) & Chr(18) & "No.12/4, Near Clock Tower,")
                PrintLine(1, Chr(27) & Chr(18) & "Market Main Road,")
                PrintLine(1, "Central Square, RIVERTON - 000 000.")
            End If
            If rsCom.Read Then
                Cnt = 0
                Cnt = Cnt + 1
                TMpStr = LSet("Mr/Ms : " & rsCom.Item("Cusname") & "", 38)
                ' Space(42) moves every customer line into the right half of the page.
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & TMpStr)
                'ooo------ DoorNo ------------
                TMpStr = LSet(IIf(Trim(rsCom.Item("DoorNo") & "") = "", "", rsCom.Item("DoorNo") & "" & ", ") & IIf(Trim(rsCom.Item("add1") & "") = "", "", rsCom.Item("add1") & ""), 38)
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & TMpStr)
                End If
                TMpStr = LSet(IIf(Trim(rsCom.Item("add2") & "") = "", "", rsCom.Item("add2") & ""), 38)
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & TMpStr)
                End If
                TMpStr = LSet(IIf(Trim(rsCom.Item("add3") & "") = "", "", rsCom.Item("add3") & ""), 38)
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & TMpStr)
                End If

                TMpStr = LSet(IIf(Trim(rsCom.Item("area") & "") = "", "", rsCom.Item("area") & ""), 38)
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & TMpStr)
                End If
                TMpStr = LSet(rsCom.Item("city") & "" & "-" & rsCom.Item("Pincode") & "", 38)
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & TMpStr)
                End If


                TMpStr = LSet(rsCom.Item("Cell") & "", 38)
                If Not Trim(TMpStr) = "" Then
                    Cnt = Cnt + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & TMpStr)
                End If
            End If
            rsCom.Close()
            ' This pads the customer block to a fixed height. Cnt ends at most 7 after a found
            ' customer, so name, address and blank lines always total 8. For example, Cnt = 3 adds
            ' 5 blank lines, and a missing customer leaves Cnt at 0 and adds 8 blank lines.
            For LeftCol As Integer = Cnt To 7
                PrintLine(1, "")
                Cnt = Cnt + 1
            Next
            Dim StrW(10) As String
            If PURCHASE = False Then
                TMpStr = "REPAIR DELIVERY"
            Else
                TMpStr = "PURCHASE INVOICE"
            End If

            Cnt = Cnt + 1
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                StrW(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                StrW(0) = LSet(PrnBillNo, 20)
            End If
            ' The title is centred in a 43-column middle field between the bill number and the
            ' date: 43-15 = 28 gives 14 leading spaces for "REPAIR DELIVERY".
            StrW(1) = LSet(Space(Val(43 - Len(TMpStr)) / 2) & Trim(TMpStr), 43)
            StrW(2) = LSet(Trim(PrnBillDate), 12)
            ' The listed codes print a labelled 25-column bill number from the left margin, and
            ' the rest print a 5-space indent and an unlabelled 20-column number.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & StrW(0) & StrW(1) & StrW(2))
            Else
                PrintLine(1, Chr(18) & Space(5) & StrW(0) & StrW(1) & StrW(2))
            End If
            ' Three blank lines close the heading and leave space before the body is printed.
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            Cnt = Cnt + 5
            Cnt = 13
        End If

    End Sub
End Class
