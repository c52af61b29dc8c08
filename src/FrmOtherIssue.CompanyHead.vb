' Prints the heading block of a bill to file number 1, which must already be open, using printer
' escape codes. The block holds an optional fixed shop name and address for a set of company
' codes, then the customer's name and address from the customer table, then blank padding, then
' one 80-column line with the bill number, a centred document title and the bill date. Both
' branches of Print40col send the same body, but only the first sends the page setup codes first.
' The customer code comes from row 0 of DataSalView, so that grid must have a row.
Imports BL
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient
Imports e_KYCService
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub CompanyHead()
        Dim prnlines As Integer
        Dim StrAdd As String = ""

        If Print40col = False Then
            ' StrAdd is matched on the trimmed, upper-cased company code, so "annai " is treated
            ' the same as "ANNAI". The SRILJ case jumps over every assignment and leaves StrAdd as
            ' "".
            If UCase(Trim(conset.compcode)) = "ANNAI" Then
                StrAdd = "SUNRISE FINANCE"
            ElseIf UCase(Trim(conset.compcode)) = "KGL12" Then
                StrAdd = "RIVERSIDE FINANCE"
            ElseIf UCase(Trim(conset.compcode)) = "SRILJ" Then
                GoTo UPJMP
            Else
                StrAdd = UCase(Trim(conset.compcode)) & " GOLD LOAN"
            End If
UPJMP:
            ' These are ESC/P-style printer commands sent before any text. Page length and reverse
            ' paper feeds come first so that the heading starts at the same place on the form.
            PrintLine(1, Chr(27) & "C#")
            PrintLine(1, Chr(27) & Chr(18)) '   CANCEL SMALL FONT
            PrintLine(1, Chr(27) & "j" & Chr(180))
            PrintLine(1, Chr(27) & "j" & Chr(180))

            PrintLine(1, Chr(27) & "jZ")
            PrintLine(1, Chr(27) & "jZ")

            ' Val turns the grid cell into a number before it is joined into the SQL. A blank or
            ' non-numeric code becomes 0, and the query then usually finds no customer.
            Dim rs As SqlDataReader = conset.SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            PrintLine(1, "")
            ' These nine company codes get a printed shop header and a "BILL NO :" label later.
            ' Any change to this list must be repeated in all six copies of the condition.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" _
                Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
                Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                ' ESC followed by Chr(14) prints the shop name in double width. The next lines
                ' send Chr(18) to go back to normal width.
                PrintLine(1, Chr(27) & Chr(14) & "SAMPLE GEMS")
                PrintLine(1, Chr(27) & Chr(18) & "No.12/34, Near Clock Tower,")
                PrintLine(1, Chr(27) & Chr(18) & "Market Main Road,")
                PrintLine(1, "East Junction, SAMPLETOWN - 600 000.")
            End If

            ' When no customer row is found, no address lines print, prnlines stays 0, and the
            ' padding loop below writes eight blank lines instead.
            If rs.Read Then
                prnlines = 0

                prnlines = prnlines + 1
                ' Each customer line is indented by 42 spaces and padded or cut to 38 characters,
                ' so it fills columns 43 to 80 of an 80-column line.
                StrAdd = LSet("Mr/Ms : " & rs!Cusname & "", 38)
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)

                ' The door number gets a trailing ", " only when it is not blank. The line is
                ' skipped only when both the door number and add1 are blank.
                StrAdd = LSet(IIf(Trim(rs!DoorNo & "") = "", "", rs!DoorNo & "" & ", ") & IIf(Trim(rs!add1 & "") = "", "", rs!add1 & ""), 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

                StrAdd = LSet(IIf(Trim(rs!add2 & "") = "", "", rs!add2 & ""), 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

                StrAdd = LSet(IIf(Trim(rs!add3 & "") = "", "", rs!add3 & ""), 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

                StrAdd = LSet(IIf(Trim(rs!area & "") = "", "", rs!area & ""), 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

                ' The "-" between city and pincode means this string is never blank. The line is
                ' always printed, even as a lone "-".
                StrAdd = LSet(rs!city & "" & "-" & (rs!Pincode & ""), 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

                StrAdd = LSet(rs!Cell & "", 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

            End If
            ' The reader is closed before any more output, so the connection is free for later
            ' queries.
            rs.Close()

            ' Padding brings the block to a fixed height. For example, four printed lines leave
            ' prnlines at 4, so the loop runs for 4 to 7 and prints four blanks, ending at 8.
            ' Seven printed lines still get one blank.
            For prnwant = prnlines To 7
                PrintLine(1, "")
                prnlines = prnlines + 1
            Next
            Dim BillHead(10) As String
            ' The title depends on PURCHASE first. Only for a sale does the view type choose
            ' between ORDER BOOKING and TAX INVOICE.
            If Not PURCHASE Then
                If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    StrAdd = "ORDER BOOKING"
                Else
                    StrAdd = "TAX INVOICE"
                End If
            Else
                StrAdd = "PURCHASE INVOICE"
            End If

            prnlines = prnlines + 1
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" _
                    Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
                    Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                ' Both layouts add up to 80 columns. Listed companies use 25 + 43 + 12, and the
                ' others use 5 spaces + 20 + 43 + 12.
                BillHead(0) = LSet("BILL NO : " + PrnBillNo, 25)
            Else
                BillHead(0) = LSet(PrnBillNo, 20)
            End If
            ' The title is centred in 43 columns. For "TAX INVOICE" (11 characters), (43 - 11) / 2
            ' gives 16 leading spaces, and LSet pads the rest. For "PURCHASE INVOICE" the result
            ' 13.5 is rounded when passed to Space, giving 14.
            BillHead(1) = LSet(Space(Val(43 - Len(StrAdd)) / 2) + Trim(StrAdd), 43)
            ' LSet cuts the bill number, title and date to their widths, so long values are
            ' truncated and do not push the line past 80 columns.
            BillHead(2) = LSet(Trim(PrnBillDate), 12)

            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" _
                Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
                Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(18) & BillHead(0) & BillHead(1) & BillHead(2))
            Else
                PrintLine(1, Chr(18) & Space(5) & BillHead(0) & BillHead(1) & BillHead(2))
            End If
            ' Three blank lines leave space after the heading before the item lines that follow.
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            prnlines = prnlines + 5
            prnlines = 13
        Else 'NEXT  40 COLUM PRINTING  09 AUG 2010

            ' This 40-column branch sends no page setup codes and never uses the company-code
            ' StrAdd choice. Otherwise it repeats the first branch line for line, so a change to
            ' either layout usually has to be made in both.
            Dim rs As SqlDataReader = conset.SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
            PrintLine(1, "")
            ' This is the same company list as the first branch, and it prints the same fixed shop
            ' name and address.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" _
                Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
                Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                PrintLine(1, Chr(27) & Chr(14) & "SAMPLE GEMS")
                PrintLine(1, Chr(27) & Chr(18) & "No.12/34, Near Clock Tower,")
                PrintLine(1, Chr(27) & Chr(18) & "Market Main Road,")
                PrintLine(1, "East Junction, SAMPLETOWN - 600 000.")
            End If
            ' The customer lines use the same 42-space indent and 38-character width as the first
            ' branch, even though this branch is for 40-column printing.
            If rs.Read Then
                prnlines = 0

                prnlines = prnlines + 1
                StrAdd = LSet("Mr/Ms : " & rs!Cusname & "", 38)
                PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)

                StrAdd = LSet(IIf(Trim(rs!DoorNo & "") = "", "", rs!DoorNo & "" & ", ") & IIf(Trim(rs!add1 & "") = "", "", rs!add1 & ""), 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

                StrAdd = LSet(IIf(Trim(rs!add2 & "") = "", "", rs!add2 & ""), 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

                StrAdd = LSet(IIf(Trim(rs!add3 & "") = "", "", rs!add3 & ""), 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

                StrAdd = LSet(IIf(Trim(rs!area & "") = "", "", rs!area & ""), 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

                StrAdd = LSet(rs!city & "" & "-" & (rs!Pincode & ""), 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

                ' The mobile number is printed on its own line only when it is not blank.
                StrAdd = LSet(rs!Cell & "", 38)
                If Not Trim(StrAdd) = "" Then
                    prnlines = prnlines + 1
                    PrintLine(1, Chr(27) & Chr(18) & Space(42) & StrAdd)
                End If

            End If
            rs.Close()

            ' As in the first branch, padding always leaves prnlines at 8 before the title line.
            For prnwant = prnlines To 7
                PrintLine(1, "")
                prnlines = prnlines + 1
            Next
            Dim BillHead(10) As String
            If Not PURCHASE Then
                If Trim(CboViewType.Text) = "ORDER BOOKING" Then
                    StrAdd = "ORDER BOOKING"
                Else
                    StrAdd = "TAX INVOICE"
                End If
            Else
                StrAdd = "PURCHASE INVOICE"
            End If

            prnlines = prnlines + 1
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" _
                Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
                Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                BillHead(0) = LSet("BILL NO : " + PrnBillNo, 25)
            Else
                BillHead(0) = LSet(PrnBillNo, 20)
            End If
            ' The title is centred in 43 columns in the same way as the first branch, so this line
            ' is also 80 columns wide.
            BillHead(1) = LSet(Space(Val(43 - Len(StrAdd)) / 2) + Trim(StrAdd), 43)
            BillHead(2) = LSet(Trim(PrnBillDate), 12)

            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" _
                Or UCase(Trim(conset.compcode)) = "SRR88" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" _
                Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Then
                ' Chr(18) cancels condensed printing before the bill line, so the 80 characters
                ' print at normal width.
                PrintLine(1, Chr(18) & BillHead(0) & BillHead(1) & BillHead(2))
            Else
                PrintLine(1, Chr(18) & Space(5) & BillHead(0) & BillHead(1) & BillHead(2))
            End If
            PrintLine(1, "")
            PrintLine(1, "")
            PrintLine(1, "")
            prnlines = prnlines + 5
            prnlines = 13
        End If

    End Sub

End Class
