' Prints a bill header to output file number 1: a fixed shop address block for one company code, a
' centred title chosen from the purchase flag and view type, gold and silver rates, the bill
' number with date and time, and the item column headings. Rates and time come from row 0 of
' DataSalView, so that grid needs at least one row before this runs.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

#Region "Print"
    Private Sub CompanyHeadSRR83()
        Dim BillHead As String = ""
        Dim BillWithName(10) As String
        Dim I As Integer
        If UCase(Trim(compcode)) = "SRRA7" Then
            PrintLine(1, Space(10) & "ABC GOLD HOUSE")
            PrintLine(1, Space(11) & "12, MAIN STREET,")
            PrintLine(1, Space(12) & "NORTH TOWN,")
            PrintLine(1, Space(12) & "CITY - 000 000.")
            PrintLine(1, Space(5) & "PH : 00000 00000, 00000 00001")
            PrintLine(1, "----------------------------------------------")
        End If
        ' A purchase always gets the purchase title; otherwise "ORDER BOOKING" is picked only when
        ' the trimmed view type matches exactly.
        If PURCHASE = False Then
            If Trim(Me.CboViewType.Text) = "ORDER BOOKING" Then
                BillHead = "ORDER BOOKING"
            Else
                BillHead = "SALES INVOICE"
            End If
        Else
            BillHead = "PURCHASE INVOICE"
        End If
        ' Centres the title in 20 columns, then pads to 26: for "PURCHASE INVOICE" (16 chars), (20
        ' - 16) / 2 = 2 leading spaces.
        BillWithName(1) = LSet(Space(Val(20 - Len(BillHead)) / 2) & Trim(BillHead), 26)
        PrintLine(1, Chr(14) + BillWithName(1))
        ' LSet and RSet pad or cut each rate to 9 characters, so the line keeps its width.
        PrintLine(1, "GOLD RATE : " & LSet(Format(Me.DataSalView.Item("GRATE", 0).Value, "0.00"), 9) & Space(2) & "SILVER RATE : " & RSet(Format(Me.DataSalView.Item("SRATE", 0).Value, "0.00"), 9))
        I = I + 1
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
            BillWithName(0) = LSet("BILL NO : " & PrnBillNo, 25)
        Else

            BillWithName(0) = LSet(PrnBillNo, 8)
        End If
        BillWithName(0) = "Bill No  : " & LSet(PrnBillNo, 8)
        BillWithName(1) = LSet("DATE : ", 7)
        ' Date and 12-hour time are right-aligned in 20 characters; anything longer is cut off at
        ' the right.
        BillWithName(2) = RSet(Trim(PrnBillDate) & " " & Format(Me.DataSalView.Item("UPTIME", 0).Value, "hh:mm tt"), 20)

        ' Only the listed company codes keep the date padding; all others have it trimmed.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
            PrintLine(1, Chr(18) & BillWithName(0) & BillWithName(1) & BillWithName(2))
        Else
            PrintLine(1, Chr(18) & BillWithName(0) & BillWithName(1) & Trim(BillWithName(2)))
        End If


        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "DESC/WT       WAST    MC/HM/OTH         AMOUNT")
        PrintLine(1, "----------------------------------------------")
    End Sub
#End Region

End Class
