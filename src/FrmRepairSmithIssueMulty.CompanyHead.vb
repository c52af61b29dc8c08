' Prints the header of a repair-issue or purchase slip to file number 1, which must already be
' open for output. A 40-column layout prints a company title line, and a wide layout prints a
' fixed address block for some company codes. Both layouts then print the customer's name and
' address, read from the Customer table, followed by a centred title, the bill number and the bill
' date. The 40-column layout also prints an item column heading. The Print40col, PURCHASE,
' PrnBillNo, PrnBillDate and conset values are set elsewhere in the form and only read here.
Imports SKCLASS
Imports System.Data.SqlClient
Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

    Private Sub CompanyHead()
        Dim CNT As Integer, TEXT As String = "", RSCom As SqlDataReader

        ' Print40col chooses the layout: a compact slip when false, a wide page with the customer
        ' block indented 42 columns when true.
        If Print40col = False Then
            ' Company codes are compared after trimming and uppercasing, so case and spacing in
            ' the stored code do not matter; for SRILJ TEXT stays empty and only the control
            ' characters are printed.
            If UCase(Trim(conset.compcode)) = "SOLRERA" Then
                TEXT = "FIRST PLEDGE FINANCE"
            ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
                TEXT = "SECOND PLEDGE FINANCE"
            ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then

            Else
                TEXT = conset.COM
            End If
            PrintLine(1, Chr(14) & TEXT & Chr(18))

            ' The customer code comes from the first grid row; Val turns a blank or non-numeric
            ' cell into 0.
            RSCom = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            PrintLine(1, "")
            ' When no customer row matches, the whole name and address block is skipped.
            If RSCom.Read = True Then
                CNT = 0
                CNT = CNT + 1
                ' A blank salutation is replaced by "Mr/Ms"; LSet pads or cuts every customer line
                ' to exactly 38 characters.
                TEXT = LSet(IIf(Trim(RSCom("Salutation") & "") = "", "Mr/Ms", Trim(RSCom("Salutation") & "")) & " : " & RSCom("Cusname") & "", 38)
                PrintLine(1, Chr(27) & Chr(18) & TEXT)
                ' DoorNo and add1 share a line, with the comma added only when a door number
                ' exists; address lines that come out blank are not printed and not counted in
                ' CNT.
                TEXT = LSet(IIf(Trim(RSCom!DoorNo & "") = "", "", RSCom!DoorNo & "" & ", ") & IIf(Trim(RSCom!add1 & "") = "", "", RSCom!add1 & ""), 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & TEXT)
                TEXT = LSet(IIf(Trim(RSCom!add2 & "") = "", "", RSCom!add2 & ""), 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & TEXT)
                TEXT = LSet(IIf(Trim(RSCom!add3 & "") = "", "", RSCom!add3 & ""), 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & TEXT)
                TEXT = LSet(IIf(Trim(RSCom!area & "") = "", "", RSCom!area & ""), 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & TEXT)
                ' The hyphen between city and pincode means this line is never blank, so it always
                ' prints.
                TEXT = LSet(RSCom!city & "" & "-" & (RSCom!Pincode & ""), 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & TEXT)
                TEXT = LSet(RSCom!Cell & "", 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & TEXT)
            End If
            ' Closing the reader frees MainCon for any later query on the same connection.
            RSCom.Close()

            PrintLine(1, "----------------------------------------")
            Dim acct(10) As String
            If PURCHASE = False Then
                TEXT = "REPAIR ISSUE"
            Else
                TEXT = "PURCHASE INVOICE"
            End If
            ' Centres the title within 20 characters: "REPAIR ISSUE" has 12 characters, so
            ' (20-12)/2 gives 4 leading spaces before padding to 26.
            acct(1) = LSet(Space(Val(20 - Len(TEXT)) / 2) & Trim(TEXT), 26) : PrintLine(1, Chr(14) & acct(1)) : CNT = CNT + 1
            ' For this group of company codes the bill number is labelled and padded to 25
            ' characters.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                acct(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                acct(0) = LSet(PrnBillNo, 20)
            End If
            acct(0) = "IssueNo : "

            ' acct(1) and acct(2) are reused here for the bill number, padded to 10, and the date,
            ' padded to 12.
            acct(1) = LSet(Trim(PrnBillNo), 10)
            acct(2) = LSet(Trim(PrnBillDate), 12)
            ' The listed codes print number and date side by side; other codes insert " Date : "
            ' between them.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then

                PrintLine(1, Chr(18) & acct(0) & acct(1) & acct(2))
            Else
                PrintLine(1, Chr(18) & acct(0) + acct(1) & " Date : " & Trim(acct(2)))
            End If
            PrintLine(1, "----------------------------------------")
            ' Column widths 3+21+7+9 add up to the 40-character width of the dashed rules.
            acct(0) = LSet("No", 3)
            acct(1) = LSet("Description", 21)
            acct(2) = RSet("Pieces", 7)
            acct(3) = RSet("Weight", 9)
            PrintLine(1, acct(0) + acct(1) + acct(2) + acct(3))
            PrintLine(1, "----------------------------------------")
            CNT = CNT + 5
            CNT = 13
        Else
            RSCom = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            PrintLine(1, "")
            ' Only these five codes print the fixed shop name and address lines before the
            ' customer block.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(27) & Chr(14) & "SAMPLE ORNAMENTS")
                PrintLine(1, Chr(27) & Chr(18) & "No.10/20, Park Street,")
                PrintLine(1, Chr(27) & Chr(18) & "Market Lane,")
                PrintLine(1, "Central Square, SAMPLETOWN - 600 000.")
            End If

            If RSCom.Read = True Then
                CNT = 0
                CNT = CNT + 1
                TEXT = LSet(IIf(Trim(RSCom("Salutation") & "") = "", "Mr/Ms", Trim(RSCom("Salutation") & "")) & " : " & RSCom("Cusname") & "", 38)
                ' Space(42) pushes each customer line to the right half of the wide page.
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & TEXT)
                TEXT = LSet(IIf(Trim(RSCom!DoorNo & "") = "", "", RSCom!DoorNo & "" & ", ") & IIf(Trim(RSCom!add1 & "") = "", "", RSCom!add1 & ""), 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & TEXT)
                TEXT = LSet(IIf(Trim(RSCom!add2 & "") = "", "", RSCom!add2 & ""), 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & TEXT)
                TEXT = LSet(IIf(Trim(RSCom!add3 & "") = "", "", RSCom!add3 & ""), 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & TEXT)
                TEXT = LSet(IIf(Trim(RSCom!area & "") = "", "", RSCom!area & ""), 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & TEXT)
                TEXT = LSet(RSCom!city & "" & "-" & (RSCom!Pincode & ""), 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & TEXT)
                TEXT = LSet(RSCom!Cell & "", 38)
                If Trim(TEXT) <> "" Then CNT = CNT + 1 : PrintLine(1, Chr(27) & Chr(18) & Space(42) & TEXT)
            End If
            ' Pads with blank lines so the title always starts on the same row. For example, CNT=4
            ' prints four blanks and ends at 8; CNT above 7 adds none.
            For II As Integer = CNT To 7
                PrintLine(1, "") : CNT = CNT + 1
            Next
            Dim acct(10) As String
            If PURCHASE = False Then
                TEXT = "REPAIR BOOKING"
            Else
                TEXT = "PURCHASE INVOICE"
            End If
            CNT = CNT + 1
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                acct(0) = LSet("BILL NO : " & PrnBillNo, 25)
            Else
                acct(0) = LSet(PrnBillNo, 20)
            End If
            ' Centres within 43 characters: "REPAIR BOOKING" has 14 characters, so (43-14)/2 =
            ' 14.5, which rounds to 14 spaces when passed to Space.
            acct(1) = LSet(Space(Val(43 - Len(TEXT)) / 2) & Trim(TEXT), 43)
            acct(2) = LSet(Trim(PrnBillDate), 12)
            ' This list has four more codes than the one above, so those four print without the
            ' 5-space indent but with an unlabelled bill number.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & acct(0) & acct(1) & acct(2))
            Else
                PrintLine(1, Chr(18) & Space(5) & acct(0) & acct(1) & acct(2))
            End If
            ' Three blank lines end the header, separating it from the body.
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            CNT = CNT + 5
            CNT = 13
        End If
    End Sub
End Class
