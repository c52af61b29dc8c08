' Writes the receipt heading to file number 1, which the caller must already have open. The
' heading is a company line, the customer's name and address read from the Customer table, a
' title, the bill number and date, and, in one layout, a column header. Print40col picks the
' layout: one uses 40-column dashed rules, and the other indents the customer block 42 spaces and
' pads it with blank lines to a fixed depth. PURCHASE, PrnBillNo and PrnBillDate supply the title
' and bill details, and conset.compcode switches several lines per company code. DetailsPrint
' calls it again after each form feed, so every page starts with this heading.
Imports System.Data.SqlClient
Partial Public Class FrmOrderSmithReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' EndVal counts the heading lines printed so far and starts at 0 on each call, which decides
    ''' the padding when no customer row is found.
    ''' </summary>
    Private Sub CompanyHead()
        Dim EndVal As Integer
        Dim Str As String = ""

        If Print40col = False Then

            ' Two codes print fixed heading text, SRILJ leaves Str empty so the line carries only
            ' the control characters, and every other code prints conset.COM.
            If UCase(Trim(conset.compcode)) = "ANNAI" Then
                Str = "SAMPLE FINANCE ONE"
            ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
                Str = "SAMPLE FINANCE TWO"
            ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then
            Else
                Str = conset.COM
            End If
            PrintLine(1, Chr(14) + (Str) + Chr(18))
            ' The customer comes from the TCusCode cell of the first grid row; Val turns a blank
            ' or non-numeric code into 0, which then matches only a customer whose code is 0.
            Dim drscomp As SqlDataReader = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim((DataSalView.Item("TCusCode", 0).Value) & "")) & "", conset.MainCon)
            PrintLine(1, "")
            ' With no matching row, no customer lines print and EndVal stays 0.
            If drscomp.Read Then
                EndVal = 0
                EndVal = EndVal + 1
                ' An empty salutation falls back to Mr/Ms, so a customer ABC with no salutation
                ' prints as "Mr/Ms : ABC"; LSet then pads or cuts the line to 38 characters.
                Dim CUST As String = CStr(IIf(Trim(drscomp.Item("Salutation") & "") = "", "Mr/Ms", Trim(drscomp.Item("Salutation") & ""))) + " : " + CStr(drscomp.Item("Cusname") & "")
                CUST = LSet(CUST, 38)
                PrintLine(1, Chr(27) + Chr(18) + CUST)

                ' DoorNo is followed by ", " only when it is not blank, so door 12 and add1 Main
                ' Road give "12, Main Road", while a blank door gives add1 alone.
                CUST = CStr(IIf(Trim(drscomp.Item("DoorNo") & "") = "", "", drscomp.Item("DoorNo") & "" + ", ")) + CStr(IIf(Trim(drscomp.Item("add1") & "") = "", "", drscomp.Item("add1") & ""))
                CUST = LSet(CUST, 38)
                ' Each address line prints only when it is not blank after trimming, and EndVal
                ' counts only the lines actually printed.
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + (CUST))
                CUST = CStr(IIf(Trim(drscomp.Item("add2") & "") = "", "", drscomp.Item("add2") & ""))
                CUST = LSet(CUST, 38)
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + (CUST))
                CUST = CStr(IIf(Trim(drscomp.Item("add3") & "") = "", "", drscomp.Item("add3") & ""))
                CUST = LSet(CUST, 38)
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + (CUST))
                CUST = CStr(IIf(Trim(drscomp.Item("area") & "") = "", "", drscomp.Item("area") & ""))
                CUST = LSet(CUST, 38)
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + (CUST))
                ' The hyphen is always present, so this line is never blank and always prints,
                ' even when city and pincode are both empty.
                CUST = CStr(drscomp.Item("city") & "") + "-" + (drscomp.Item("Pincode") & "")
                CUST = LSet(CUST, 38)
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + (CUST))
                CUST = drscomp.Item("Cell") & ""
                CUST = LSet(CUST, 38)
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + (CUST))
            End If
            drscomp.Close()

            PrintLine(1, "----------------------------------------")
            Dim Str1(10) As String
            If PURCHASE = False Then
                Str = "ORDER RECEIPT"
            Else
                Str = "PURCHASE INVOICE"
            End If
            ' Centres the title in a 20-character span: PURCHASE INVOICE is 16 long, so (20 - 16)
            ' / 2 gives 2 leading spaces, and the result is padded to 26.
            Str1(1) = LSet(Space(Val(20 - Len(Str)) / 2) + Trim(Str), 26)
            PrintLine(1, (Chr(14)) + Str1(1))
            EndVal = EndVal + 1
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" _
           Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" _
           Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
           Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                Str1(0) = LSet("BILL NO : " + PrnBillNo, 25)
            Else
                Str1(0) = LSet(PrnBillNo, 20)
            End If
            ' The bill line uses the label RecptNo, the trimmed bill number padded to 10 and the
            ' trimmed date padded to 12.
            Str1(0) = "RecptNo : "
            Str1(1) = LSet(Trim(PrnBillNo), 10)
            Str1(2) = LSet(Trim(PrnBillDate), 12)
            ' These codes print number and date side by side with no label, while every other code
            ' puts " Date : " before the trimmed date.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" _
           Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" _
           Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
           Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, (Chr(18) + Str1(0) + Str1(1) + Str1(2)))
            Else
                PrintLine(1, (Chr(18) + Str1(0) + Str1(1) + " Date : " + Trim(Str1(2))))
            End If

            PrintLine(1, "----------------------------------------")
            ' The header widths 3, 21, 7 and 9 add up to 40, matching the dashed rules around it.
            Str1(0) = LSet("No", 3)
            Str1(1) = LSet("Description", 21)
            Str1(2) = RSet("Pieces", 7)
            Str1(3) = RSet("Amount", 9)
            PrintLine(1, Str1(0) + Str1(1) + Str1(2) + Str1(3))
            PrintLine(1, "----------------------------------------")
            EndVal = EndVal + 5
            EndVal = 13
        Else

            Dim drscomp As SqlDataReader = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim((DataSalView.Item("TCusCode", 0).Value) & "")) & "", conset.MainCon)
            PrintLine(1, "")
            ' For these five codes a fixed shop name and address print above the customer block,
            ' and they are not counted in EndVal.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(27) + Chr(14) + "SAMPLE ORNAMENTS")
                PrintLine(1, Chr(27) + Chr(18) + "No.1/1, Example Street,")
                PrintLine(1, Chr(27) + Chr(18) + "Example Main Road,")
                PrintLine(1, "Town Centre, SAMPLETOWN - 600 000.")
            End If
            If drscomp.Read Then
                EndVal = 0
                EndVal = EndVal + 1
                Dim CUST As String = CStr(IIf(Trim(drscomp.Item("Salutation") & "") = "", "Mr/Ms", Trim(drscomp.Item("Salutation") & ""))) + " : " + CStr(drscomp.Item("Cusname") & "")
                CUST = LSet(CUST, 38)
                ' Every customer line in this layout is indented by 42 columns.
                PrintLine(1, Chr(27) + Chr(18) + Space(42) + CUST)

                CUST = CStr(IIf(Trim(drscomp.Item("DoorNo") & "") = "", "", drscomp.Item("DoorNo") & "" + ", ")) + CStr(IIf(Trim(drscomp.Item("add1") & "") = "", "", drscomp.Item("add1") & ""))
                CUST = LSet(CUST, 38)
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + Space(42) + (CUST))
                CUST = CStr(IIf(Trim(drscomp.Item("add2") & "") = "", "", drscomp.Item("add2") & ""))
                CUST = LSet(CUST, 38)
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + Space(42) + (CUST))
                CUST = CStr(IIf(Trim(drscomp.Item("add3") & "") = "", "", drscomp.Item("add3") & ""))
                CUST = LSet(CUST, 38)
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + Space(42) + (CUST))
                CUST = CStr(IIf(Trim(drscomp.Item("area") & "") = "", "", drscomp.Item("area") & ""))
                CUST = LSet(CUST, 38)
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + Space(42) + (CUST))
                CUST = CStr(drscomp.Item("city") & "") + "-" + (drscomp.Item("Pincode") & "")
                CUST = LSet(CUST, 38)
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + Space(42) + (CUST))
                CUST = drscomp.Item("Cell") & ""
                CUST = LSet(CUST, 38)
                If Trim(CUST) <> "" Then EndVal = EndVal + 1 : PrintLine(1, Chr(27) + Chr(18) + Space(42) + (CUST))
            End If
            drscomp.Close()


            ' Pads with blank lines until EndVal reaches 8, so the title lands at the same depth.
            ' For example, a name plus three address lines leaves EndVal at 4 and gives four blank
            ' lines, and no customer row gives eight. When EndVal is already above 7, the loop
            ' does not run.
            For i As Integer = EndVal To 7
                PrintLine(1, "")
                EndVal = EndVal + 1
            Next

            Dim Str1(10) As String
            If PURCHASE = False Then
                Str = "ORDER BOOKING"
            Else
                Str = "PURCHASE INVOICE"
            End If
            EndVal = EndVal + 1
            ' For these codes the bill number carries a BILL NO label and is padded to 25; all
            ' other codes print the bare number padded to 20.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                Str1(0) = LSet("BILL NO : " + PrnBillNo, 25)
            Else
                Str1(0) = LSet(PrnBillNo, 20)
            End If
            ' Centres the title in 43 columns: ORDER BOOKING is 13 long, so (43 - 13) / 2 gives 15
            ' leading spaces.
            Str1(1) = LSet(Space(Val(43 - Len(Str)) / 2) + Trim(Str), 43)
            Str1(2) = LSet(Trim(PrnBillDate), 12)
            ' Codes in this list print the bill part flush left, and all others are shifted 5
            ' spaces. SRR69, SRR70, SRR87 and SRR88 are here but not in the list above, so they
            ' get a bare number with no indent.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" _
            Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" _
            Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
            Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, (Chr(18) + Str1(0) + Str1(1) + Str1(2)))
            Else
                PrintLine(1, (Chr(18) + Space(5) + Str1(0) + Str1(1) + Str1(2)))
            End If
            ' Three blank lines separate the heading from the item lines that follow.
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            EndVal = EndVal + 5
            EndVal = 13
        End If
    End Sub

End Class
