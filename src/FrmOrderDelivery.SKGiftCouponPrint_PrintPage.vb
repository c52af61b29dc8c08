' Prints a lucky draw coupon page with two copies side by side, for the bill whose identifiers are
' stored in a text file in SKCurDir. The handler first reads the reference number, issue number,
' type, year and date from the first five lines of that file and stores them in form members. It
' then looks up the coupon's branch and customer code in GiftCoupon, and the customer's name and
' cell number in the customer table. Two 380-wide boxes are outlined, and one block of drawing
' code runs twice through the NextCopy label, once per box; only the left x position changes
' between passes. HasMorePages is set to False, so this is the only page.
Imports ADODB
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Management
Imports System.Security.Cryptography
Imports AForge
Imports AForge.Video
Imports AForge.Video.DirectShow
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when SKGiftCouponPrint asks for a page. Every y position below is computed as ARowPos *
    ''' 20 + RowPosTo, so one row step moves 20 units down the page.
    ''' </summary>
    Private Sub SKGiftCouponPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKGiftCouponPrint.PrintPage
        Dim StrPrint As String = ""
        Dim BilYN As Boolean = False
        Dim ValArr(10) As String
        Dim PrnBilNo1, PrnBilNo As Double
        Dim PrnBillDate1 As Date
        ' Each line of the file is expected as a label, a colon and a value. The loop reads every
        ' line, but only the first five fill values; any later lines are read and ignored.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim PrnCont As Integer = 0
        Dim PrnYear As String = ""
        Dim BranchCode As Integer, CustCode As Double
        ' PrnCont numbers the lines from 1 and picks which value the current line fills.
        Do While Not EOF(1)
            PrnCont = PrnCont + 1
            ap = LineInput(1)
            If PrnCont = 1 Then
                ' Mid from one past the colon keeps the text after it, so a line Ref:1234 gives
                ' 1234. With no colon, InStr returns 0 and the whole line is taken, which CDbl
                ' accepts only if it is numeric.
                PrnBilNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                ' PrnRefNo, PrnBillNo, PrnBillType, PrnYearControl and PrnBillDate are members
                ' declared outside this method, so the values read here remain on the form after
                ' printing.
                PrnRefNo = PrnBilNo
            ElseIf PrnCont = 2 Then
                PrnBilNo1 = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
                PrnBillNo = CStr(PrnBilNo1)
            ElseIf PrnCont = 3 Then
                Dim PrnBilType As String = Mid(ap, InStr(1, ap, ":") + 1)
                PrnBillType = PrnBilType
            ElseIf PrnCont = 4 Then
                PrnYear = Mid(ap, InStr(1, ap, ":") + 1)
                PrnYearControl = PrnYear
            ElseIf PrnCont = 5 Then
                ' The date is parsed, formatted as dd/MMM/yyyy and parsed again, so PrnBillDate1
                ' holds the day alone, without any time of day from the file. The query below
                ' formats it the same way to compare with rdate.
                PrnBillDate1 = CDate(CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy"))
                ' PrnBillDate keeps the same day as text, ready to print beside the Date label.
                PrnBillDate = CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy")
                '10/Nov/2020
            End If
        Loop
        ' Closing here frees file number 1 once the values are read; nothing below reads the file
        ' again.
        FileClose(1)

        ' CustCode and BranchCode stay 0 when no coupon row matches, and the customer lookup then
        ' runs with code 0.
        CustCode = 0
        ' The row is matched on reference number, issue number, year control and the rdate day,
        ' and its de flag must not be Y (null counts as empty). The numbers pass through Val, and
        ' single quotes in the year are doubled so the text literal stays closed.
        StrPrint = "select * from GiftCoupon C where refno=" & Val(PrnBilNo) & " and RecIssNo=" & Val(PrnBilNo1) & " and yearcontrol='" & Replace(Trim(PrnYear), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrnBillDate1.ToString("dd/MMM/yyyy") & "' "
        Dim DtCustName As SqlClient.SqlDataReader
        DtCustName = SKDATA(StrPrint, TranCon)
        ' Only the first matching row is read; any further matches are ignored.
        If DtCustName.Read = True Then
            ' Appending an empty string turns a null column into text before Val, which then
            ' yields 0.
            BranchCode = Val(DtCustName("Branch") & "")
            CustCode = Val(DtCustName("CusCode") & "")
        End If
        DtCustName.Close()
        Dim RowPosTo As Integer = 30
        Dim ColPosTo As Integer = 60
        If UCase(Trim(compcode)) = "SRRC4" Then
            ColPosTo = 45
        End If
        Dim ARowPos As Integer = 0
        ' The three formats all use LineLimit, which drops a last line that would only partly fit
        ' in its rectangle. They differ only in horizontal alignment.
        Dim Alighleft As New StringFormat
        Alighleft.Alignment = StringAlignment.Near
        Alighleft.FormatFlags = StringFormatFlags.LineLimit
        Dim Alighright As New StringFormat
        Alighright.Alignment = StringAlignment.Far
        Alighright.FormatFlags = StringFormatFlags.LineLimit
        Dim AligCenter As New StringFormat
        AligCenter.Alignment = StringAlignment.Center
        AligCenter.FormatFlags = StringFormatFlags.LineLimit
        Dim CompanyPrnRec As New RectangleF(80, 0, 150, 15)
        Dim pn As New Pen(Color.Black, 1)
        Dim Fnt7b As New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        Dim Fnt7bBold As New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        Dim Fnt8b As New Font("BebasNeue-Bold", 7, FontStyle.Regular)
        Dim Fnt8bBold As New Font("BebasNeue-Bold", 7, FontStyle.Bold)
        Dim Fnt9b As New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        Dim Fnt9bBold As New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        Dim Fnt10b As New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        Dim Fnt10bBold As New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        Dim Fnt11 As New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        Dim Fnt11Bold As New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        Dim Fnt12 As New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        Dim Fnt12Bold As New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        Dim Fnt13 As New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        Dim Fnt13Bold As New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        Dim Fnt15 As New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        Dim Fnt15Bold As New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        Dim CompFont As New Font("Times New Roman", 16, FontStyle.Bold)
        Dim compadrFont As New Font("Times New Roman", 12, FontStyle.Bold)
        Dim compadrFontSub As New Font("Times New Roman", 12, FontStyle.Regular)
        Dim compHead1Font As New Font("Times New Roman", 14, FontStyle.Bold)
        Dim compHead1FontSub As New Font("Times New Roman", 14, FontStyle.Regular)
        Dim CusFont As New Font("Lucida Console", 10, FontStyle.Bold)
        Dim Blackbrush As New SolidBrush(Color.Black)
        Dim CurFont As New Font("Lucida Console", 8, FontStyle.Regular)
        ' TopMargin acts as the left x and BottomMargin as the top y of the first box. LnY is the
        ' bottom y and CheckBoxX the box width, so the box spans x 19 to 399 and y 19 to 520.
        Dim TopMargin As Integer = 19
        Dim BottomMargin As Integer = 19
        Dim LnY As Integer = 520
        Dim CheckBoxX As Integer = 380
        e.Graphics.DrawLine(pn, TopMargin, BottomMargin, TopMargin, LnY)
        e.Graphics.DrawLine(pn, TopMargin + CheckBoxX, BottomMargin, TopMargin + CheckBoxX, LnY)
        e.Graphics.DrawLine(pn, TopMargin, BottomMargin, CheckBoxX + TopMargin, BottomMargin)
        e.Graphics.DrawLine(pn, TopMargin, LnY, CheckBoxX + TopMargin, LnY)

        ' The second box starts 10 units right of the first, at x 409, and ends at 789. TopMargin
        ' is set back to 19 afterwards because the first copy is drawn from there.
        TopMargin = TopMargin + CheckBoxX + 10
        e.Graphics.DrawLine(pn, TopMargin, BottomMargin, TopMargin, LnY)
        e.Graphics.DrawLine(pn, TopMargin + CheckBoxX, BottomMargin, TopMargin + CheckBoxX, LnY)
        e.Graphics.DrawLine(pn, TopMargin, BottomMargin, CheckBoxX + TopMargin, BottomMargin)
        e.Graphics.DrawLine(pn, TopMargin, LnY, CheckBoxX + TopMargin, LnY)
        TopMargin = 19

        ' ColPosTo is the left edge of the copy being drawn. Every x below is an offset from it,
        ' which is what lets the same code fill both boxes.
        ColPosTo = TopMargin
        RowPosTo = 30
        ' Cou counts finished copies; control jumps back to NextCopy once, after the first copy.
        Dim Cou As Integer = 0
NextCopy:
        ' The header depends on compcode. A branch draws the firm name in CompFont, then address
        ' and phone lines one row apart, a tax number line and a gray rule, leaving ARowPos below
        ' the rule. A code matching no branch, or the empty SRRC4 branch, draws no header, so the
        ' title starts near the top.
        If UCase(Trim(compcode)) = "SRRA7" Then
            StrPrint = "ORCHID GEM HOUSE"
            ' Each header line gets a rectangle as wide as the copy and 40 high, centered. At
            ' ARowPos 0 the firm name sits at y 30.
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, CompFont, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2

            StrPrint = "12, Example Street, Sample Town - 600 001."
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "PH : 00000 00001, 00000 00002"
            ' The extra +5 on the phone line and +10 on the tax line push them slightly lower,
            ' spacing them from the line above.
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 5, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "GSTIN : 00AAAAA0000A1Z1"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 10, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2
            ' The rule is drawn 10 units below the current row's top, across the full width of the
            ' copy.
            e.Graphics.DrawLine(Pens.Gray, ColPosTo, (ARowPos * 20) + RowPosTo + 10, CheckBoxX + ColPosTo, (ARowPos * 20) + RowPosTo + 10) '95
        ElseIf UCase(Trim(compcode)) = "SRRB8" Then
            ' Each image is loaded from SKCurDir into a picture box every time a copy is drawn.
            ' Refresh repaints only the control on the form; the page receives the image through
            ' DrawImage.
            PhotoPictureLogo.Load(SKCurDir & "/CompLogo1.png")
            PhotoPictureLogo.Refresh()
            e.Graphics.DrawImage(PhotoPictureLogo.Image, ColPosTo - 15, 15, 20, 15)

            PhotoPictureLogo1.Load(SKCurDir & "/CompLogo2.png")
            PhotoPictureLogo1.Refresh()
            e.Graphics.DrawImage(PhotoPictureLogo1.Image, ColPosTo - 15, 30, 20, 15)

            PhotoPictureLogo2.Load(SKCurDir & "/CompLogo.png")
            PhotoPictureLogo2.Refresh()
            ' The third image is larger and starts 60 units left of ColPosTo. It is drawn before
            ' the text, so the text lands on top of it.
            e.Graphics.DrawImage(PhotoPictureLogo2.Image, ColPosTo - 60, 5, 225, 175)

            StrPrint = "LOTUS ORNAMENTS"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, CompFont, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2

            StrPrint = "Regd. Office : 1/1, Sample Complex, Example Street, Sample Town - 600 002."
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "Showroom : Example Nagar, Sample Main Road, Sample Town - 600 003."
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "CELL : 00000 00003"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 5, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "GSTIN : 00AAAAA0000A2Z2"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 10, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2

            ' An extra row is skipped before the rule, so everything that follows in this layout
            ' sits one row lower than in branches that go straight to the rule.
            ARowPos = ARowPos + 1
            e.Graphics.DrawLine(Pens.Gray, ColPosTo, (ARowPos * 20) + RowPosTo + 10, CheckBoxX + ColPosTo, (ARowPos * 20) + RowPosTo + 10) '95
        ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
            StrPrint = "Maple Bullion Co"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, CompFont, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2

            StrPrint = "5/1, Example Nagar,"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "Sample Town - 600 004."
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "CELL : +00-00000-00004"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 5, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "GSTIN : 00AAAAA0000A3Z3"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 10, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2

            ARowPos = ARowPos + 1
            e.Graphics.DrawLine(Pens.Gray, ColPosTo, (ARowPos * 20) + RowPosTo + 10, CheckBoxX + ColPosTo, (ARowPos * 20) + RowPosTo + 10) '95
        ElseIf UCase(Trim(compcode)) = "SRRB2" Then
            PhotoPictureLogo.Load(SKCurDir & "/CompLogo.jpg")
            PhotoPictureLogo.Refresh()
            ' The logo is drawn at a fixed y of 15, independent of ARowPos, so the firm name at
            ' row 0 is printed over the logo's area.
            e.Graphics.DrawImage(PhotoPictureLogo.Image, ColPosTo + 15, 15, 100, 100)

            StrPrint = "RIVERSIDE GEM STUDIO"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, CompFont, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2

            StrPrint = "7/1, Sample Road, Example Area, Sample City - 600 005."
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "CELL : 00000 00005"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 5, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "GSTIN : 00AAAAA0000A4Z4"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 10, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2

            e.Graphics.DrawLine(Pens.Gray, ColPosTo, (ARowPos * 20) + RowPosTo + 10, CheckBoxX + ColPosTo, (ARowPos * 20) + RowPosTo + 10) '95
        ElseIf UCase(Trim(compcode)) = "SRRP0" Then
            StrPrint = "GOLDEN LEAF ORNAMENTS"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, CompFont, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2

            StrPrint = "9-1/100. Sample Main Road, Example Village, SAMPLE TOWN - 600 006."
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "PH : 0000 - 000 0006, 00000 00007, 00000 00008"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 5, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "GSTIN : 00AAAAA0000A5Z5"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 10, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2

            e.Graphics.DrawLine(Pens.Gray, ColPosTo, (ARowPos * 20) + RowPosTo + 10, CheckBoxX + ColPosTo, (ARowPos * 20) + RowPosTo + 10) '95
        ElseIf UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRG0" Then
            PhotoPictureLogo.Load(SKCurDir & "/CompLogo.jpg")
            PhotoPictureLogo.Refresh()
            ' The logo is drawn from y 30, 100 units high, and the text starts at row 5. That row
            ' gives y 125 after the -5, near the bottom of the image.
            e.Graphics.DrawImage(PhotoPictureLogo.Image, ColPosTo + 140, RowPosTo, 100, 100)

            ARowPos = 5
            StrPrint = "SUNRISE JEWEL STUDIO"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, (ARowPos * 20) + RowPosTo - 5, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, CompFont, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "3/100-A,B, Sample Complex, EXAMPLE NAGAR(OPP)"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, (ARowPos * 20) + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "SAMPLE CITY - 600 007."
            CompanyPrnRec = New RectangleF(ColPosTo + 5, (ARowPos * 20) + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "PH : 0000 - 0000009"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, (ARowPos * 20) + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "GSTIN : 00AAAAA0000A6Z6"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, (ARowPos * 20) + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1
            ' Here the row advances by one, not two, after the tax line before the rule is drawn.
            e.Graphics.DrawLine(Pens.Gray, ColPosTo, (ARowPos * 20) + RowPosTo + 10, CheckBoxX + ColPosTo, (ARowPos * 20) + RowPosTo + 10) '95
        ElseIf UCase(Trim(compcode)) = "SRRV0" Then
            StrPrint = "CRESCENT ORNAMENTS"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, CompFont, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2

            StrPrint = "No1. Near Sample Temple, Example Street, SAMPLE TOWN - 600 008."
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "PH : 00000 00010"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 5, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt11, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 1

            StrPrint = "GSTIN : "
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo + 10, CheckBoxX, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, AligCenter)
            ARowPos = ARowPos + 2

            e.Graphics.DrawLine(Pens.Gray, ColPosTo, (ARowPos * 20) + RowPosTo + 10, CheckBoxX + ColPosTo, (ARowPos * 20) + RowPosTo + 10) '95
        ElseIf UCase(Trim(compcode)) = "SRRC4" Then

        End If

        ' The title follows the header at the current row, nudged 5 units up from the row grid.
        ARowPos = ARowPos + 1
        StrPrint = "LUCKY DRAW COUPON"
        CompanyPrnRec = New RectangleF(ColPosTo + 5, (ARowPos * 20) + RowPosTo - 5, CheckBoxX, 40)
        e.Graphics.DrawString(StrPrint, CompFont, Brushes.Black, CompanyPrnRec, AligCenter)
        ARowPos = ARowPos + 1

        e.Graphics.DrawLine(Pens.Gray, ColPosTo, (ARowPos * 20) + RowPosTo + 10, CheckBoxX + ColPosTo, (ARowPos * 20) + RowPosTo + 10) '95
        ARowPos = ARowPos + 1
        'Bill No - Date
        StrPrint = "No"
        ' Label, colon and value columns sit 5, 65 and 75 units from ColPosTo, with widths 60, 10
        ' and 150. The date label, colon and value sit at 220, 260 and 270, and the value box ends
        ' at 385.
        CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, 60, 40)
        e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, Alighleft)
        StrPrint = ":"
        CompanyPrnRec = New RectangleF(ColPosTo + 5 + 60, ARowPos * 20 + RowPosTo, 10, 40)
        e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, Alighleft)
        ' The number prints as prefix, bill number, slash and branch. For example, prefix AB, bill
        ' 125 and branch 3 print AB125/3; if no coupon row matched, the branch prints as 0.
        StrPrint = Trim(StrCompanyPrefix) & PrnBillNo & "/" & Val(BranchCode)
        CompanyPrnRec = New RectangleF(ColPosTo + 5 + 60 + 10, ARowPos * 20 + RowPosTo, 150, 40)
        e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, Alighleft)

        StrPrint = "Date"
        CompanyPrnRec = New RectangleF(ColPosTo + 5 + 215, ARowPos * 20 + RowPosTo, 50, 40)
        e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, Alighleft)
        StrPrint = ":"
        CompanyPrnRec = New RectangleF(ColPosTo + 5 + 255, ARowPos * 20 + RowPosTo, 10, 40)
        e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, Alighleft)
        StrPrint = PrnBillDate

        CompanyPrnRec = New RectangleF(ColPosTo + 5 + 255 + 10, ARowPos * 20 + RowPosTo, 115, 40)
        e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, Alighleft)

        Dim DtCustName1 As SqlClient.SqlDataReader
        ' The customer is read through MainCon rather than TranCon, and the nolock hint stops the
        ' read from taking shared locks.
        DtCustName1 = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(CustCode), MainCon)
        ' Both outcomes advance ARowPos by two rows, so the rule and the box below fall on the
        ' same rows whether or not a customer was found.
        If DtCustName1.Read = True Then
            ARowPos = ARowPos + 1
            StrPrint = "Name"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, 60, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, Alighleft)
            StrPrint = ":"
            CompanyPrnRec = New RectangleF(ColPosTo + 5 + 60, ARowPos * 20 + RowPosTo, 10, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, Alighleft)

            ' A blank salutation prints as Mr/Ms, followed by a colon and the name in bold. The
            ' 290-wide rectangle keeps only as many lines of a long name as fit.
            StrPrint = IIf(Trim(DtCustName1("Salutation") & "") = "", "Mr/Ms", Trim(DtCustName1("Salutation") & "")) & " : " & DtCustName1("Cusname") & ""
            CompanyPrnRec = New RectangleF(ColPosTo + 5 + 60 + 10, ARowPos * 20 + RowPosTo, 290, 40)
            e.Graphics.DrawString(StrPrint, Fnt11Bold, Brushes.Black, CompanyPrnRec, Alighleft)

            ARowPos = ARowPos + 1
            StrPrint = "Cell"
            CompanyPrnRec = New RectangleF(ColPosTo + 5, ARowPos * 20 + RowPosTo, 60, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, Alighleft)
            StrPrint = ":"
            CompanyPrnRec = New RectangleF(ColPosTo + 5 + 60, ARowPos * 20 + RowPosTo, 10, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, Alighleft)

            StrPrint = Trim(DtCustName1("Cell") & "")
            CompanyPrnRec = New RectangleF(ColPosTo + 5 + 60 + 10, ARowPos * 20 + RowPosTo, 290, 40)
            e.Graphics.DrawString(StrPrint, Fnt13, Brushes.Black, CompanyPrnRec, Alighleft)
        Else
            ARowPos = ARowPos + 2
        End If

        ARowPos = ARowPos + 1
        e.Graphics.DrawLine(Pens.Gray, ColPosTo, (ARowPos * 20) + RowPosTo + 10, CheckBoxX + ColPosTo, (ARowPos * 20) + RowPosTo + 10)
        ' A 3-unit black pen outlines a 290 by 40 box starting 45 units into the copy. On the next
        ' row the text rectangle starts at R*20+45, which lies inside the box's span of R*20+40 to
        ' R*20+80.
        Dim blackPen As New Pen(Color.Black, 3)
        ARowPos = ARowPos + 1
        e.Graphics.DrawRectangle(blackPen, ColPosTo + 5 + 10 + 30, ARowPos * 20 + RowPosTo + 10, 290, 40)

        ARowPos = ARowPos + 1
        ' This text is fixed in the code and is not taken from the coupon row.
        StrPrint = "Draw Date : 14/Jan/2025"
        CompanyPrnRec = New RectangleF(ColPosTo + 5, (ARowPos * 20) + RowPosTo - 5, 380, 40)
        e.Graphics.DrawString(StrPrint, CompFont, Brushes.Black, CompanyPrnRec, AligCenter)

        ' Five rows are skipped to leave room for signatures. Both labels share one row: the first
        ' is left-aligned, and the second is right-aligned in a rectangle that ends 5 units inside
        ' the copy's right edge.
        ARowPos = ARowPos + 5
        StrPrint = "Seller Signature"
        CompanyPrnRec = New RectangleF(ColPosTo + 5, (ARowPos * 20) + RowPosTo - 5, 380, 40)
        e.Graphics.DrawString(StrPrint, Fnt11Bold, Brushes.Black, CompanyPrnRec, Alighleft)

        StrPrint = "Customer Signature"
        CompanyPrnRec = New RectangleF(ColPosTo + 5, (ARowPos * 20) + RowPosTo - 5, 370, 40)
        e.Graphics.DrawString(StrPrint, Fnt11Bold, Brushes.Black, CompanyPrnRec, Alighright)

        ' RowPosTo and ARowPos are reset and ColPosTo moves to x 409 before the second pass,
        ' because all the drawing above is placed relative to these three values.
        RowPosTo = 30
        ColPosTo = TopMargin + CheckBoxX + 10
        ARowPos = 0
        Cou = Cou + 1
        ' After the first copy Cou is 1 and control jumps back; after the second it is 2, so both
        ' copies end up on this single page.
        If Cou = 1 Then GoTo NextCopy
        e.HasMorePages = False

    End Sub
End Class
