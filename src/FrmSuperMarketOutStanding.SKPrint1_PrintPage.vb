' Prints a one-page outstanding receipt for a single collection entry. It first reads five key
' values (register number, receipt number, a bill-number text, year code and receipt date) from
' SupSalPrint.txt, which must already exist in SKCurDir when printing starts. Every database query
' then filters on the same register, receipt number, year code and date. Those queries fetch the
' customer, work out the payment mode from Collection flags, compute the net amount and discount,
' and list the bills in Outstanding that the receipt settles. Layout is driven by a row counter
' SNo, where each row sits 20 units below the previous one from the top margin. The shop header
' block is chosen by CompCode, and the fonts are disposed through DisposeAll on both the success
' and the "Invalid Entry" exit.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the whole receipt in one PrintPage call. Every position is computed from SNo, so
    ''' inserting or removing a printed line shifts everything below it.
    ''' </summary>
    Private Sub SKPrint1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint1.PrintPage
        Dim STitle As String = ""
        Dim vbline As Boolean
        vbline = False
        Dim style As New StringFormat
        style.Alignment = StringAlignment.Near
        Dim sty As New StringFormat
        sty.Alignment = StringAlignment.Far
        ' Only the centered format is used below: header lines are drawn into 725-wide rectangles
        ' so they centre across the page.
        Dim cen As New StringFormat
        cen.Alignment = StringAlignment.Center

        Dim rect As New RectangleF(80, 0, 150, 15)
        Dim VDate As Date
        Dim BillNo As Double
        Dim BillNo1 As String
        Dim YrCode As String
        Dim Reg As Double
        Dim Bfont As New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        Dim qfont As New System.Drawing.Font("Arial", 8, FontStyle.Regular)
        Dim Sfont As New System.Drawing.Font("Arial", 6, FontStyle.Bold)
        Dim Nfont As New System.Drawing.Font("Arial", 10, FontStyle.Regular)
        Dim Hfont As New System.Drawing.Font("Arial", 12, FontStyle.Bold)
        Dim Bfont1 As New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        Dim Bfont2 As New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        Dim Lfont As New System.Drawing.Font("Arial", 14, FontStyle.Bold)
        Dim Sbfont As New System.Drawing.Font("Arial", 8, FontStyle.Bold)
        Dim Tfont As New System.Drawing.Font("Times New Roman", 22, FontStyle.Bold)
        Dim Cnt As Integer
        Dim rs4 As SqlDataReader
        Dim Rs As SqlDataReader
        ' Every drawn y value is SNo * 20 + TMSpace. For example, SNo = 3 gives y = 90; LMSpace =
        ' 60 is the base x for text and rules.
        Dim TMSpace As Integer = 30
        Dim LMSpace As Integer
        Dim SNo As Integer
        LMSpace = 60
        SNo = 0

        Dim Afont As New System.Drawing.Font("Lucida Console", 10, FontStyle.Bold)

        Dim bg As New SolidBrush(Color.Black)

        Dim ColAr(10) As String
        Dim AdvAmt As Double
        AdvAmt = 0
        BillNo1 = ""
        YrCode = ""

        ' File number 1 is opened for sequential input; if the file is missing, FileOpen throws
        ' before anything is drawn.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))

        Cnt = 0
        ' All lines are read, but only the first five are used. Each value is the text after the
        ' first colon, so "Reg:12" gives Mid from position 5, which is "12". A line with no colon
        ' yields the whole line, because InStr returns 0.
        While Not EOF(1)
            Cnt = Cnt + 1

            ap = LineInput(1)

            If Cnt = 1 Then
                Reg = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf Cnt = 2 Then
                BillNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf Cnt = 3 Then
                BillNo1 = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cnt = 4 Then
                YrCode = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cnt = 5 Then
                Dim VV As Date
                ' The date is parsed, formatted as dd/MMM/yyyy and parsed again, which drops any
                ' time of day. VDate is later written into SQL in that same format to match rdate.
                VV = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                VDate = CDate(VV.ToString("dd/MMM/yyyy"))

            End If

        End While
        FileClose(1)

        SNo = 0

        ' CompCode is trimmed and upper-cased before each comparison. An unknown code gives an
        ' empty title, which still takes up its rows, so the rest of the layout does not move.
        If UCase(Trim(CompCode)) = "SRRA4" Or UCase(Trim(CompCode)) = "SRRE8" Or UCase(Trim(CompCode)) = "SRRH0" Or UCase(Trim(CompCode)) = "SRRI0" Or UCase(Trim(CompCode)) = "SRRC8" Or UCase(Trim(CompCode)) = "SRR83" Or UCase(Trim(CompCode)) = "SRRL0" Then
            STitle = "EXAMPLE STORE A"
        ElseIf UCase(Trim(CompCode)) = "SRRB1" Or UCase(Trim(CompCode)) = "SRRC4" Then
            STitle = "EXAMPLE STORE B"
        ElseIf UCase(Trim(CompCode)) = "SRRB8" Or UCase(Trim(CompCode)) = "SRRC9" Then
            STitle = "EXAMPLE STORE C"
        ElseIf UCase(Trim(CompCode)) = "SRR11" Then
            STitle = "EXAMPLE STORE D"


        ElseIf UCase(Trim(CompCode)) = "SRRC7" Or UCase(Trim(CompCode)) = "SRRD4" Then

            STitle = "EXAMPLE STORE E"
        ElseIf UCase(Trim(CompCode)) = "SRRD8" Or UCase(Trim(CompCode)) = "IIIII" Then

            STitle = "EXAMPLE STORE F"

        ElseIf UCase(Trim(CompCode)) = "SRRE5" Or UCase(Trim(CompCode)) = "RRRRR" Then

            STitle = "EXAMPLE STORE G"

        ElseIf UCase(Trim(CompCode)) = "SRRE1" Or UCase(Trim(CompCode)) = "JJJJJ" Then

            STitle = "EXAMPLE STORE H"

        ElseIf UCase(Trim(CompCode)) = "SRRD9" Then
            STitle = "EXAMPLE STORE I"


        ElseIf UCase(Trim(CompCode)) = "AEJ12" Or UCase(Trim(CompCode)) = "SRRG0" Or UCase(Trim(CompCode)) = "SRRQ0" Then

            STitle = "EXAMPLE STORE J"

        Else
            STitle = ""

        End If

        ' The shop name uses a 40-high rectangle for the 22pt font, which is why SNo then advances
        ' by 2 rather than 1.
        rect = New Rectangle(LMSpace + 10, SNo * 20 + TMSpace + 0, 725, 40)

        e.Graphics.DrawString(STitle, Tfont, Brushes.Black, rect, cen)

        SNo = SNo + 2

        ' ElseIf stops at the first match. A code listed in two branches, such as IIIII, takes the
        ' earlier branch and never reaches the longer list further down.
        If UCase(Trim(CompCode)) = "SRRA4" Or UCase(Trim(CompCode)) = "SRR83" Or UCase(Trim(CompCode)) = "SRRL0" Then
            STitle = "1 Example Lane,"

        ElseIf UCase(Trim(CompCode)) = "SRRE8" Or UCase(Trim(CompCode)) = "SRRH0" Then
            STitle = "2 Example Lane,"
        ElseIf UCase(Trim(CompCode)) = "SRRB1" Or UCase(Trim(CompCode)) = "SRRC4" Then
            STitle = "3 Example Lane,"

        ElseIf UCase(Trim(CompCode)) = "SRRB8" Or UCase(Trim(CompCode)) = "SRRC9" Then
            STitle = "4 Example Lane, Sampletown - 000 001."
        ElseIf UCase(Trim(CompCode)) = "SRR11" Then
            STitle = "5 Example Lane,"
        ElseIf UCase(Trim(CompCode)) = "SRRI0" Then
            STitle = "6 Example Lane, "
        ElseIf UCase(Trim(CompCode)) = "SRRC8" Then
            STitle = "7 Example Lane, "

        ElseIf UCase(Trim(CompCode)) = "SRRC7" Then
            STitle = "8 Example Lane,"
        ElseIf UCase(Trim(CompCode)) = "SRRD4" Then
            STitle = "8 Example Lane,"
        ElseIf UCase(Trim(CompCode)) = "SRRD8" Or UCase(Trim(CompCode)) = "IIIII" Then
            STitle = "9 Example Lane,"
        ElseIf UCase(Trim(CompCode)) = "SRRE5" Or UCase(Trim(CompCode)) = "RRRRR" Then
            STitle = "10 Example Lane,"

        ElseIf UCase(Trim(CompCode)) = "SRRE1" Or UCase(Trim(CompCode)) = "JJJJJ" Then
            STitle = "11 EXAMPLE LANE,"

        ElseIf UCase(Trim(CompCode)) = "SRRD9" Then
            STitle = "12 EXAMPLE LANE,"
        ElseIf UCase(Trim(CompCode)) = "AEJ12" Or UCase(Trim(CompCode)) = "SRRG0" Or UCase(Trim(CompCode)) = "MMMMM" Or UCase(Trim(CompCode)) = "IIIII" Or UCase(Trim(CompCode)) = "RRRRR" Or UCase(Trim(CompCode)) = "JJJJJ" Or UCase(Trim(CompCode)) = "NNNNN" Or UCase(Trim(CompCode)) = "SRRQ0" Then
            STitle = "13 EXAMPLE LANE,"
        Else
            STitle = ""
        End If

        rect = New Rectangle(LMSpace + 10, SNo * 20 + TMSpace + 0, 725, 15)

        e.Graphics.DrawString(STitle, Bfont, Brushes.Black, rect, cen)
        SNo = SNo + 1

        ' Second address line, chosen by the same code lists and with the same empty fallback.
        If UCase(Trim(CompCode)) = "SRRA4" Or UCase(Trim(CompCode)) = "SRRE8" Or UCase(Trim(CompCode)) = "SRRH0" Or UCase(Trim(CompCode)) = "SRR83" Or UCase(Trim(CompCode)) = "SRRL0" Then
            STitle = "SAMPLETOWN - 000 001"

        ElseIf UCase(Trim(CompCode)) = "SRRB1" Or UCase(Trim(CompCode)) = "SRRC4" Then
            STitle = "EXAMPLEVILLE, SAMPLETOWN - 000 002."
        ElseIf UCase(Trim(CompCode)) = "SRRB8" Or UCase(Trim(CompCode)) = "SRRC9" Then
            STitle = "Showroom : Park Area, Sampletown - 000 003."
        ElseIf UCase(Trim(CompCode)) = "SRR11" Then
            STitle = "CENTRAL AREA, SAMPLETOWN - 000 001."
        ElseIf UCase(Trim(CompCode)) = "SRRI0" Then
            STitle = "NORTHVILLE - 000 004"
        ElseIf UCase(Trim(CompCode)) = "SRRC8" Then
            STitle = "SOUTHVILLE - 000 005"
        ElseIf UCase(Trim(CompCode)) = "SRRC7" Then
            STitle = "Eastville - 000 006."
        ElseIf UCase(Trim(CompCode)) = "SRRD4" Then
            STitle = "Eastville - 000 006."
        ElseIf UCase(Trim(CompCode)) = "SRRD8" Or UCase(Trim(CompCode)) = "IIIII" Then
            STitle = "Westville - 000 007."
        ElseIf UCase(Trim(CompCode)) = "SRRE5" Or UCase(Trim(CompCode)) = "RRRRR" Then
            STitle = "Sampletown - 000 001."
        ElseIf UCase(Trim(CompCode)) = "SRRE1" Or UCase(Trim(CompCode)) = "JJJJJ" Then
            STitle = "HILL AREA, SAMPLETOWN - 000 008."
        ElseIf UCase(Trim(CompCode)) = "SRRD9" Then
            STitle = "LAKEVILLE - 000 009."
        ElseIf UCase(Trim(CompCode)) = "AEJ12" Or UCase(Trim(CompCode)) = "SRRG0" Or UCase(Trim(CompCode)) = "MMMMM" Or UCase(Trim(CompCode)) = "IIIII" Or UCase(Trim(CompCode)) = "RRRRR" Or UCase(Trim(CompCode)) = "JJJJJ" Or UCase(Trim(CompCode)) = "NNNNN" Or UCase(Trim(CompCode)) = "SRRQ0" Then
            STitle = "WESTVILLE - 000 010."

        Else
            STitle = ""

        End If

        rect = New Rectangle(LMSpace + 10, SNo * 20 + TMSpace + 0, 725, 15)

        e.Graphics.DrawString(STitle, Bfont, Brushes.Black, rect, cen)


        SNo = SNo + 1
        ' Contact line; again one row, drawn centered even when empty.
        If UCase(Trim(CompCode)) = "SRRA4" Or UCase(Trim(CompCode)) = "SRRE8" Or UCase(Trim(CompCode)) = "SRRH0" Or UCase(Trim(CompCode)) = "SRR83" Or UCase(Trim(CompCode)) = "SRRL0" Then
            STitle = "PHONE : 00000 000001"

        ElseIf UCase(Trim(CompCode)) = "SRRB1" Or UCase(Trim(CompCode)) = "SRRC4" Then
            STitle = "CELL : 00000 00002"
        ElseIf UCase(Trim(CompCode)) = "SRRB8" Or UCase(Trim(CompCode)) = "SRRC9" Then
            STitle = "CELL : 00000 00003"
        ElseIf UCase(Trim(CompCode)) = "SRR11" Then
            STitle = "CELL : 00000 00004, 00000 00005"
        ElseIf UCase(Trim(CompCode)) = "SRRI0" Then
            STitle = "PHONE : 00000 - 000006"
        ElseIf UCase(Trim(CompCode)) = "SRRC8" Then
            STitle = "PHONE : 00000 - 000007"
        ElseIf UCase(Trim(CompCode)) = "SRRC7" Then
            STitle = "CELL : +00-00000-00008"
        ElseIf UCase(Trim(CompCode)) = "SRRD4" Then
            STitle = "CELL : +00-00000-00008"
        ElseIf UCase(Trim(CompCode)) = "SRRD8" Or UCase(Trim(CompCode)) = "IIIII" Then
            STitle = "Ph : 0000 0000009."
        ElseIf UCase(Trim(CompCode)) = "SRRE5" Or UCase(Trim(CompCode)) = "RRRRR" Then
            STitle = "Ph : 0000-0000010, 00000 00011"
        ElseIf UCase(Trim(CompCode)) = "SRRE1" Or UCase(Trim(CompCode)) = "JJJJJ" Then
            STitle = "Ph : 00000 00012."
        ElseIf UCase(Trim(CompCode)) = "SRRD9" Then
            STitle = "Ph : 00000 00013."
        ElseIf UCase(Trim(CompCode)) = "AEJ12" Or UCase(Trim(CompCode)) = "SRRG0" Or UCase(Trim(CompCode)) = "MMMMM" Or UCase(Trim(CompCode)) = "IIIII" Or UCase(Trim(CompCode)) = "RRRRR" Or UCase(Trim(CompCode)) = "JJJJJ" Or UCase(Trim(CompCode)) = "NNNNN" Or UCase(Trim(CompCode)) = "SRRQ0" Then
            STitle = "PHONE : 0000 - 0000014"

        Else
            STitle = ""

        End If

        rect = New Rectangle(LMSpace + 10, SNo * 20 + TMSpace + 0, 725, 15)

        e.Graphics.DrawString(STitle, Bfont, Brushes.Black, rect, cen)


        SNo = SNo + 1


        ' Tax-number line. Codes not listed in any branch print a blank row here.
        If UCase(Trim(CompCode)) = "SRRA4" Or UCase(Trim(CompCode)) = "SRRE8" Or UCase(Trim(CompCode)) = "SRRH0" Or UCase(Trim(CompCode)) = "SRRI0" Or UCase(Trim(CompCode)) = "SRRC8" Or UCase(Trim(CompCode)) = "SRR83" Or UCase(Trim(CompCode)) = "SRRL0" Then
            STitle = "GST No. 00AAAAA0001A1Z1"
        ElseIf UCase(Trim(CompCode)) = "SRRB1" Or UCase(Trim(CompCode)) = "SRRC4" Then
            STitle = "GSTIN : 00AAAAA0002A1Z2"
        ElseIf UCase(Trim(CompCode)) = "SRRB8" Or UCase(Trim(CompCode)) = "SRRC9" Then
            STitle = "GSTIN : 00AAAAA0003A1Z3"
        ElseIf UCase(Trim(CompCode)) = "SRR11" Then
            STitle = "GSTIN : 00AAAAA0004A1Z4"

        ElseIf UCase(Trim(CompCode)) = "AEJ12" Or UCase(Trim(CompCode)) = "SRRG0" Or UCase(Trim(CompCode)) = "MMMMM" Or UCase(Trim(CompCode)) = "NNNNN" Or UCase(Trim(CompCode)) = "SRRQ0" Then
            STitle = "GSTIN : 00AAAAA0005A1Z5"

        ElseIf UCase(Trim(CompCode)) = "SRRC7" Or UCase(Trim(CompCode)) = "SRRD4" Then
            STitle = "GSTIN : 00AAAAA0006A1Z6"


        ElseIf UCase(Trim(CompCode)) = "SRRD8" Or UCase(Trim(CompCode)) = "IIIII" Then
            STitle = "GSTIN : 00AAAAA0007A1Z7"
        ElseIf UCase(Trim(CompCode)) = "SRRE5" Or UCase(Trim(CompCode)) = "RRRRR" Then
            STitle = "GSTIN : 00AAAAA0008A1Z8"
        ElseIf UCase(Trim(CompCode)) = "SRRE1" Or UCase(Trim(CompCode)) = "JJJJJ" Then
            STitle = "GSTIN : 00AAAAA0009A1Z9"
        ElseIf UCase(Trim(CompCode)) = "SRRD9" Then
            STitle = "GSTIN : 00AAAAA0010A1Z0"
        Else
            STitle = ""

        End If

        rect = New Rectangle(LMSpace + 10, SNo * 20 + TMSpace + 0, 725, 15)

        e.Graphics.DrawString(STitle, Bfont, Brushes.Black, rect, cen)

        SNo = SNo + 1

        ' Gray rule spanning the full width from x = 33 to 760, used to separate the header from
        ' the receipt details.
        e.Graphics.DrawLine(Pens.Gray, LMSpace - 27, (SNo * 20 + TMSpace), 760, (SNo * 20 + TMSpace))
        SNo = SNo + 1
        ' BillNo is a Double, so it prints in its default string form. For example, 125 prints as
        ' "125".
        STitle = "BillNo      : " & BillNo
        e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 10, SNo * 20 + TMSpace)

        SNo = SNo + 1
        STitle = "Bill Date   : " & Format(VDate, "dd/MMM/yyyy")
        e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 10, SNo * 20 + TMSpace)
        ' Steps back one row so the customer block starts on the same row as the bill number, in
        ' the right-hand column at x = 410.
        SNo = SNo - 1

        ' Finds the customer through the CusCode of the first matching Outstanding row in TRANDB,
        ' queried on MainCon. Replace doubles any single quote so the year code stays inside its
        ' SQL literal. If no row comes back, the customer block is skipped and Cust stays empty.
        rs4 = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(Reg) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YrCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & VDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        Dim Cust As String = ""
        If rs4.Read Then

            ' Afont is recreated many times below. Each old instance is disposed before it is
            ' reassigned, and the last one is released by DisposeAll.
            Afont.Dispose()
            Afont = New Font("Lucida Console", 12, FontStyle.Bold)

            STitle = "Mr/Ms : " & rs4!Cusname & ""

            ' The "Mr/Ms : name" text is kept in Cust so it can be repeated in the "Received with
            ' thanks" sentence.
            Cust = STitle

            e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 350, SNo * 20 + TMSpace)

            Afont.Dispose()
            Afont = New Font("Lucida Console", 9, FontStyle.Bold)

            ' Each optional customer field advances SNo only when it is non-blank, so missing
            ' fields leave no gaps. These lines use TxtAmount's font.
            STitle = Trim(rs4!Cof & "")
            If Trim(STitle) <> "" Then
                SNo = SNo + 1
                e.Graphics.DrawString(STitle, TxtAmount.Font, Brushes.Black, LMSpace + 350, SNo * 20 + TMSpace)
            End If

            ' Joins door number, add1 and add2, leaving out blank parts. For example, "12", "Main
            ' St" and "" give "12,Main St, ".
            STitle = IIf(Trim(rs4!DoorNo & "") = "", "", Trim(rs4!DoorNo & "") & ",") & IIf(Trim(rs4!add1 & "") = "", "", rs4!add1 & "" & ", ") & IIf(Trim(rs4!add2 & "") = "", "", rs4!add2 & "" & ", ")

            If Trim(STitle) <> "" Then
                SNo = SNo + 1
                e.Graphics.DrawString(STitle, TxtAmount.Font, Brushes.Black, LMSpace + 350, SNo * 20 + TMSpace)
            End If

            STitle = Trim(rs4!add3 & "")


            If Trim(STitle) <> "" Then
                SNo = SNo + 1
                e.Graphics.DrawString(STitle, TxtAmount.Font, Brushes.Black, LMSpace + 350, SNo * 20 + TMSpace)
            End If
            ' Builds "area, city-pincode". When area, city and pincode are all empty the result is
            ' "-", and the check below skips it.
            STitle = IIf(Trim(rs4!area & "") = "", "", rs4!area & "" & ", ") & (rs4!city & "") & "-" & (rs4!Pincode & "")
            If Trim(STitle) <> "" And Trim(STitle) <> "-" Then
                SNo = SNo + 1
                e.Graphics.DrawString(STitle, TxtAmount.Font, Brushes.Black, LMSpace + 350, SNo * 20 + TMSpace)
            End If
            STitle = rs4!Cell & ""
            If Trim(STitle) <> "" Then
                SNo = SNo + 1
                e.Graphics.DrawString(STitle, TxtAmount.Font, Brushes.Black, LMSpace + 350, SNo * 20 + TMSpace)
            End If
            STitle = Trim(rs4!GstNos & "")

            If Trim(STitle) <> "" Then
                SNo = SNo + 1
                e.Graphics.DrawString("GSTIN : " & STitle, TxtAmount.Font, Brushes.Black, LMSpace + 350, SNo * 20 + TMSpace)
            End If

        End If
        rs4.Close()
        ' The gap after the customer block is measured from the last row actually drawn, so longer
        ' addresses push the rule further down.
        SNo = SNo + 2
        e.Graphics.DrawLine(Pens.Gray, LMSpace - 27, (SNo * 20 + TMSpace), 760, (SNo * 20 + TMSpace))
        SNo = SNo + 1

        Afont.Dispose()
        Afont = New Font("Lucida Console", 9, FontStyle.Bold)

        Dim t As Double
        Dim t1 As Double
        t1 = 0
        STitle = "OUTSTANDING RECEIPT"

        Afont.Dispose()
        Afont = New Font("Lucida Console", 12, FontStyle.Bold)
        ' The receipt heading is drawn at x = 310 in 12pt. The font is then set back to 9pt for
        ' the following lines.
        e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 250, SNo * 20 + TMSpace)
        Afont.Dispose()
        Afont = New Font("Lucida Console", 9, FontStyle.Bold)

        SNo = SNo + 2

        e.Graphics.DrawLine(Pens.Gray, LMSpace - 27, (SNo * 20 + TMSpace), 760, (SNo * 20 + TMSpace))
        SNo = SNo + 1
        ' Cust already carries its "Mr/Ms : " prefix, or is empty when no customer was found.
        STitle = "Received with thanks from " & Cust
        SNo = SNo + 1

        Afont.Dispose()
        Afont = New Font("BebasNeue-Bold", 9, FontStyle.Regular)

        e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 5, SNo * 20 + TMSpace)
        Dim RecAmt As Double
        Dim Remark As String
        Dim RecType As String
        Dim ChequeNo As String
        RecAmt = 0
        Remark = ""
        ChequeNo = ""
        ' The payment mode is decided by probing Collection flags in a fixed order: R (card), Q
        ' (cheque), O (online), CH (chit), then WO (worn out). The first flag with a row wins, and
        ' CASH RECEIVED is the fallback. For R, Q and O only the first row is read.
        Rs = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(Reg) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YrCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & VDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
        If Rs.Read Then
            RecType = "CARD"
            ChequeNo = Trim(Rs!ChqNo & "")
            ' AcName is the customer name looked up in MAINDB for the Collection row's own
            ' CusCode, joined with that row's remarks.
            Remark = Trim(Rs!AcName & "") & " " & Trim(Rs!Remarks & "")
        Else
            ' Each probe that finds nothing closes its reader before the next query reuses Rs.
            Rs.Close()
            Rs = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(Reg) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YrCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & VDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
            If Rs.Read Then
                RecType = "CHEQUE"
                ChequeNo = Trim(Rs!ChqNo & "")
                Remark = Trim(Rs!AcName & "") & " " & Trim(Rs!Remarks & "")
            Else
                Rs.Close()
                Rs = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(Reg) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YrCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & VDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='O'", TranCon)
                If Rs.Read Then
                    RecType = "ONLINE"
                    ChequeNo = Trim(Rs!ChqNo & "")
                    Remark = Trim(Rs!AcName & "") & " " & Trim(Rs!Remarks & "")
                Else
                    Rs.Close()
                    Rs = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(Reg) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YrCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & VDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CH'", TranCon)
                    ' For chit rows, all SavNo values are joined with commas. For example, rows
                    ' 101 and 102 give "101,102", and Remark keeps the last row's remarks.
                    Cn = 0
                    While Rs.Read
                        RecType = "CHIT"
                        If Trim(ChequeNo) <> "" Then ChequeNo = ChequeNo & ","
                        ChequeNo = ChequeNo & Trim(Rs!SavNo & "")
                        Remark = Trim(Rs!Remarks & "")
                        Cn = Cn + 1
                    End While
                    Rs.Close()
                    ' RecType only becomes CHIT when at least one row was read. In that case the
                    ' numbers are placed in front of the remark and the jump skips the worn-out
                    ' and cash cases.
                    If RecType = "CHIT" Then
                        Remark = ChequeNo & " " & Remark
                        If Cn > 0 Then GoTo jmp
                    End If
                    ' Worn-out rows are collected the same way from ChqNo, then prefixed with
                    ' "Bill No : " in the remark.
                    Rs = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(Reg) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YrCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & VDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='WO'", TranCon)
                    Cn = 0
                    While Rs.Read
                        RecType = "WORN OUT"
                        If Trim(ChequeNo) <> "" Then ChequeNo = ChequeNo & ","
                        ChequeNo = ChequeNo & Trim(Rs!ChqNo & "")
                        Remark = Trim(Rs!Remarks & "")
                        Cn = Cn + 1
                    End While
                    Rs.Close()
                    If RecType = "WORN OUT" Then
                        Remark = "Bill No : " & ChequeNo & " " & Remark
                        If Cn > 0 Then GoTo jmp
                    End If

                    'CASH Result
                    RecType = "CASH RECEIVED"

                End If
            End If
        End If
jmp:
        ' Rs is already closed on the CH and WO jump paths but still open after a card, cheque or
        ' online match, so the reader is closed only when needed.
        If Not Rs.IsClosed Then Rs.Close()
        STitle = "Receipt"
        Dim DisAmt As Double
        Dim Disc As Double
        Disc = 0
        Cn = 0
        t = 0
        DisAmt = 0
        Disc = 0
        ' Amount is the net of the outstanding rows for this receipt, with 'R' rows added and
        ' other rows subtracted. Discount nets collection rows flagged LS the same way. An
        ' aggregate always returns one row; a NULL Amount means no such receipt, and a NULL
        ' Discount reads as 0 through Val.
        Rs = SKDATA("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(Reg) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YrCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & VDate.ToString("dd/MMM/yyyy") & "' ) Discount  from Outstanding S where refno=" & Val(Reg) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YrCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & VDate.ToString("dd/MMM/yyyy") & "' ", TranCon)

        If Rs.Read AndAlso Not Rs!Amount Is DBNull.Value Then
            ' The headline amount is the net Outstanding amount plus the LS discount. For example,
            ' Amount 950 and Discount 50 print as Rs. 1000.00, while the bill table below totals
            ' 950.00.
            STitle = Val(Rs!Amount & "") + Val(Rs!Discount & "")
            Disc = Val(Rs!discount & "")
            RecAmt = Val(STitle)
            STitle = "Rs. " & Format(Val(RecAmt), "0.00")

            SNo = SNo + 2
            Afont.Dispose()
            Afont = New Font("BebasNeue-Bold", 12, FontStyle.Bold)

            e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 5, SNo * 20 + TMSpace)
            ' NoToWord is given the magnitude, so a negative net prints the same words as a
            ' positive one; the figure above keeps its sign.
            If Val(RecAmt) < 0 Then
                STitle = SKPer.NoToWord(Val(RecAmt) * -1)
            Else
                STitle = SKPer.NoToWord(Val(RecAmt))
            End If

            SNo = SNo + 2
            Afont.Dispose()
            Afont = New Font("BebasNeue-Bold", 9, FontStyle.Regular)

            e.Graphics.DrawString("(" & STitle & ")", Afont, Brushes.Black, LMSpace + 5, SNo * 20 + TMSpace)
            SNo = SNo + 2

            e.Graphics.DrawLine(Pens.Gray, LMSpace - 27, (SNo * 20 + TMSpace), 760, (SNo * 20 + TMSpace))

            ' Monospaced Lucida Console keeps the columns aligned: LSet and RSet pad or cut each
            ' part to a fixed width. That gives 43 for the remark, 30 for the mode and reference
            ' number, and 13 for the right-aligned amount.
            ColAr(0) = LSet(Remark, 43)
            ColAr(1) = LSet("", 13)
            ColAr(2) = RSet("", 7)
            ColAr(3) = RSet("", 14)
            ColAr(4) = RSet("", 10)
            ColAr(5) = RSet("", 10)

            ColAr(6) = LSet(Trim(RecType) & " " & Trim(ChequeNo), 30)
            ColAr(7) = RSet(Format(Val(RecAmt), "0.00"), 13)

            STitle = ColAr(0) & " " & ColAr(6) & " " & ColAr(7)
            SNo = SNo + 1
            Afont.Dispose()
            Afont = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 5, SNo * 20 + TMSpace)
            SNo = SNo + 1
            e.Graphics.DrawLine(Pens.Gray, LMSpace - 27, (SNo * 20 + TMSpace), 760, (SNo * 20 + TMSpace))

            ' The realization note is added only for cheque receipts and takes one extra row.
            If RecType = "CHEQUE" Then
                STitle = "Cheques Are Subjected To Realization"
                SNo = SNo + 1
                Afont.Dispose()
                Afont = New Font("BebasNeue-Bold", 9, FontStyle.Bold)

                e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 5, SNo * 20 + TMSpace)

            End If

            Afont.Dispose()
            Afont = New Font("Lucida Console", 9, FontStyle.Regular)

            SNo = SNo + 2
            STitle = "Against Bill Details"
            e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 5, SNo * 20 + TMSpace)

            ' The bill table columns are 5, 14, 12 and 15 characters wide. That is narrower than
            ' the payment row, so its rules stop at x = 460.
            ColAr(0) = LSet("Sno.", 5)


            ColAr(1) = LSet("BillNo", 14)
            ColAr(2) = LSet("Date", 12)
            ColAr(3) = RSet("Amount", 15)
            SNo = SNo + 1
            e.Graphics.DrawLine(Pens.Gray, LMSpace - 27, (SNo * 20 + TMSpace), 460, (SNo * 20 + TMSpace))
            SNo = SNo + 1

            STitle = ColAr(0) & ColAr(1) & ColAr(2) & ColAr(3)
            e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 5, SNo * 20 + TMSpace)

            SNo = SNo + 1

            e.Graphics.DrawLine(Pens.Gray, LMSpace - 27, (SNo * 20 + TMSpace), 460, (SNo * 20 + TMSpace))

        Else
            ' Reached when no Outstanding rows match the key, since the SUM then returns NULL. The
            ' page keeps only the header and customer block already drawn, the fonts are disposed,
            ' and the handler returns early.
            MsgBox("Invalid Entry")
            Rs.Close()
            FileClose(1)
            DisposeAll(Afont, Bfont, qfont, Sfont, Nfont, Hfont, Bfont1, Bfont2, Lfont, Sbfont, Tfont)
            Exit Sub
        End If

        Rs.Close()
        ' RecIssNo1 is the earliest non-deleted RecIssNo for the same BillNo, ordered by Rdate,
        ' updated and uptime. That value fills the BillNo column; the row's own BillNo is not
        ' printed.
        Rs = SKDATA("Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate,updated,uptime) RecIssNo1,* from Outstanding S " & _
                             "where refno=" & Val(Reg) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(YrCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & VDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        Cn = 0
        While Rs.Read
            Cn = Cn + 1
            ColAr(0) = LSet(Cn, 5)
            STitle = ""
            ' DBNull fields leave their columns blank instead of throwing on concatenation.
            If Not (Rs("RecIssNo1") Is DBNull.Value) Then
                STitle = Rs("RecIssNo1") & ""
            End If

            ColAr(1) = LSet(Trim(STitle), 14)
            STitle = ""
            If Not (Rs("BillDate") Is DBNull.Value) Then
                STitle = Format(Rs("BillDate"), "dd/MMM/yyyy")
            End If
            ColAr(2) = LSet(Trim(STitle), 12)
            STitle = ""
            If Not (Rs("Amount") Is DBNull.Value) Then
                STitle = Rs("Amount") & ""
            End If
            ' Uses the same sign rule as the SQL sum: R rows count positive and the rest negative.
            ' For example, R 600, R 400 and I 50 print 600.00, 400.00 and -50.00, so t = 950
            ' matches the Amount above.
            If UCase(Trim(Rs("RecIss") & "")) = "R" Then
            Else
                STitle = Val(STitle) * -1
            End If
            ColAr(3) = RSet(Format(Val(STitle), "0.00"), 15)

            t = t + Val(STitle)
            STitle = ""
            SNo = SNo + 1

            STitle = ColAr(0) & ColAr(1) & ColAr(2) & ColAr(3)
            e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 5, SNo * 20 + TMSpace)


        End While
        Rs.Close()

        SNo = SNo + 1

        e.Graphics.DrawLine(Pens.Gray, LMSpace - 27, (SNo * 20 + TMSpace), 460, (SNo * 20 + TMSpace))

        ColAr(0) = LSet("", 5)
        ColAr(1) = LSet("Total", 14)
        ColAr(2) = LSet("", 12)
        ' The total is the running sum t of the signed rows, right-aligned in the 15-wide amount
        ' column.
        ColAr(3) = RSet(Format(Val(t), "0.00"), 15)
        STitle = ""
        SNo = SNo + 1

        STitle = ColAr(0) & ColAr(1) & ColAr(2) & ColAr(3)

        e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 5, SNo * 20 + TMSpace)


        ' The Discount and Received lines appear only when the LS discount is non-zero. Received
        ' is t + Disc, which equals the headline amount.
        If Val(Disc) <> 0 Then


            ColAr(0) = LSet("", 5)
            ColAr(1) = LSet("Discount", 14)
            ColAr(2) = LSet("", 12)
            ColAr(3) = RSet(Format(Val(Disc), "0.00"), 15)
            STitle = ""
            SNo = SNo + 1

            STitle = ColAr(0) & ColAr(1) & ColAr(2) & ColAr(3)

            e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 5, SNo * 20 + TMSpace)

            SNo = SNo + 1

            e.Graphics.DrawLine(Pens.Gray, LMSpace - 27, (SNo * 20 + TMSpace), 460, (SNo * 20 + TMSpace))

            ColAr(0) = LSet("", 5)
            ColAr(1) = LSet("Received", 14)
            ColAr(2) = LSet("", 12)
            ColAr(3) = RSet(Format(Val(t) + Val(Disc), "0.00"), 15)
            STitle = ""
            SNo = SNo + 1

            STitle = ColAr(0) & ColAr(1) & ColAr(2) & ColAr(3)

            e.Graphics.DrawString(STitle, Afont, Brushes.Black, LMSpace + 5, SNo * 20 + TMSpace)
        End If

        SNo = SNo + 1

        e.Graphics.DrawLine(Pens.Gray, LMSpace - 27, (SNo * 20 + TMSpace), 460, (SNo * 20 + TMSpace))

        ' Setting HasMorePages to False ends the print job after this page, so a long bill list is
        ' not continued onto a second page.
        e.HasMorePages = False
        ' Releases the last Afont together with the header fonts created at the start of the
        ' handler.
        DisposeAll(Afont, Bfont, qfont, Sfont, Nfont, Hfont, Bfont1, Bfont2, Lfont, Sbfont, Tfont)
    End Sub


End Class
