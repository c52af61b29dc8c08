' Writes the header of a printed sales, order-booking or purchase bill to file number 1 with
' PrintLine. Company code SRRA7 first gets a fixed name and address block. A centred title
' follows, chosen from the PURCHASE flag and the view type, then gold and silver rates and a bill
' number, date and time line, all taken from the first row of DataSalView. The header ends with
' dashed rules around the column headings.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows.Forms

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

#Region "Variables declaration"

#End Region

    Private Sub CompanyHeadSRR83()
        Dim Z As Integer
        Dim RSRR As SqlDataReader
        Dim str As String = ""
        Dim PRTSTR(10) As String
        If UCase(Trim(conset.compcode)) = "SRRA7" Then
            PrintLine(1, Space(10) & "EXAMPLE GOLD HOUSE")
            PrintLine(1, Space(11) & "12, MAIN STREET,")
            PrintLine(1, Space(12) & "EXAMPLE NAGAR,")
            PrintLine(1, Space(12) & "SAMPLE CITY - 000 000.")
            PrintLine(1, Space(5) & "PH : 00000 00000, 00000 00001")
            PrintLine(1, "----------------------------------------------")
        End If
        ' PURCHASE takes priority; only when it is False does the view type choose between order
        ' booking and sales invoice.
        If PURCHASE = False Then
            If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                str = "ORDER BOOKING"
            Else
                str = "SALES INVOICE"
            End If
        Else
            str = "PURCHASE INVOICE"
        End If
        ' Centres the title within 20 characters, then pads or cuts it to 26; for "SALES INVOICE"
        ' (13 characters), (20 - 13) / 2 = 3.5, which CInt rounds to 4 leading spaces.
        PRTSTR(1) = LSet(Space(CInt(Val((20 - Len(str))) / 2)) & Trim(str), 26)
        PrintLine(1, Chr(14) & PRTSTR(1))

        ' Both rates come from row 0, so the grid must hold at least one row.
        PrintLine(1, "GOLD RATE : " & LSet(Format(DataSalView.Item("GRATE", 0).Value, "0.00"), 9) & Space(2) & "SILVER RATE : " & RSet(Format(DataSalView.Item("SRATE", 0).Value, "0.00"), 9))
        Z = Z + 1
        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
            PRTSTR(0) = LSet("BILL NO : " & PrnBillNo, 25)
        Else
            PRTSTR(0) = LSet(PrnBillNo, 8)
        End If
        PRTSTR(0) = "Bill No  : " & LSet(PrnBillNo, 8)
        PRTSTR(1) = LSet("DATE : ", 7)
        PRTSTR(2) = RSet(Trim(PrnBillDate) & " " & Format(DataSalView.Item("UPTIME", 0).Value, "hh:mm tt"), 20)
        ' These company codes keep the full 20-character right-aligned date field; others print it
        ' trimmed.
        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
            PrintLine(1, Chr(18) & PRTSTR(0) & PRTSTR(1) & PRTSTR(2))
        Else
            PrintLine(1, Chr(18) & PRTSTR(0) & PRTSTR(1) & Trim(PRTSTR(2)))
        End If
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "DESC/WT       WAST    MC/HM/OTH         AMOUNT")
        PrintLine(1, "----------------------------------------------")
    End Sub

End Class
