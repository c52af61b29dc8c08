' Prints a gift-coupon page showing two side-by-side "LUCKY DRAW COUPON" blocks for one sale,
' using header values read from a small text file. The handler first reads the reference number,
' bill number, bill type, year control and date from that file and also stores them in form-level
' fields. It then queries the GiftCoupon table for the branch and customer code, and draws two
' framed boxes. It makes two passes of the same layout, one per box, and each pass prints a
' company header chosen by the company code, the coupon details and signature captions. It ends
' with no further pages and frees the drawing objects it created.
Imports System.Data.SqlClient
Imports ADODB
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Font
Imports System.Management
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms.DataVisualization.Charting
Imports AForge
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Security.Cryptography

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per page requested by the SKGiftCouponPrint document; every position is computed
    ''' as RowCnt * 20 + RowMrgBillHdr plus small offsets, so each row is 20 units tall below a
    ''' 30-unit top margin.
    ''' </summary>
    Private Sub SKGiftCouponPrint_PrintPage(sender As System.Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles SKGiftCouponPrint.PrintPage
        Dim RowCnt As Integer, ColCnt As Integer, RowMrgBillHdr As Integer
        Dim Y As Integer, Y1 As Integer
        Dim StrPrint As String = "", Strval As String, StrblCode As String, StrCounName As String
        Dim DtStockDate As Date, StkdatePrnt As String, LastYr As Boolean = False
        Dim objPrnHdr(10) As String, HdrCount As Integer
        Dim LoopChk As Integer

        ' The file must already exist in SKCurDir. Each line is expected as "label:value", and
        ' only the text after the first colon is kept.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        HdrCount = 0
        Dim Bold08 As Font, Bold10 As Font, Bold04 As Font, Bold11 As Font, Bold65 As Font
        Dim Bold09 As Font, TimeBoldPrint11 As Font, Bold12 As Font
        Dim Bold18 As Font, Bold18Rule As Font, Bold19 As Font, BoldReg14 As Font, BoldReg16 As Font, BoldReg06 As Font
        Dim Bold38 As Font, Bold62 As Font, Bold82 As Font, Bold82Rule As Font, Bold83 As Font, Bold84 As Font
        Dim Bold58 As Font, Bold74 As Font, Bold86 As Font, Bold66 As Font, Bold67 As Font, Bold68 As Font, Bold92 As Font
        Dim Bold38NewRule As Font, Bold42 As Font, Bold20 As Font, Bold21 As Font
        Dim Bold40 As Font, Bold41 As Font, Bold47 As Font, Bold48 As Font, Bold44 As Font, Bold43 As Font
        Dim Bold54 As Font, Bold56 As Font, Bold55 As Font, Bold59 As Font, Bold60 As Font, Bold61 As Font, Bold1455 As Font
        Dim Bold26 As Font, Bold31 As Font, Bold35 As Font, Bold37 As Font, Bold39 As Font, Bold32 As Font, Bold34 As Font
        Dim Bold12Rule As Font, BoldReg07 As Font, Bold13 As Font, Bold14 As Font, Bold15 As Font, Bold16 As Font, Bold17 As Font
        Dim Bold75 As Font, Bold76 As Font, Bold77 As Font, Bold78 As Font, Bold51 As Font
        Dim Bold57 As Font, Bold69 As Font, Bold70 As Font, Bold71 As Font, Bold72 As Font, Bold49 As Font, Bold50 As Font, Bold53 As Font
        Dim Bold89 As Font, Bold90 As Font, BoldReg12 As Font, B18Brush As SolidBrush, Bold52 As Font, Bold63 As Font
        Dim PenBill As Pen
        Dim X1 As Integer, Y1Ln As Integer, XLen As Integer, YLen As Integer
        Dim StrFormat As StringFormat
        Dim StrFormatRt As StringFormat
        Dim StrFormatCt As StringFormat, RectF1 As RectangleF
        Dim StrBillNo As String, StrBranch As String = "", StrBillCust As String
        Dim DblPRnt As Double, DblTmpCus As Double = 0, BillCus As Double = 0
        Dim StrSQL As String
        Dim cmdnew As SqlCommand
        Dim tparr() As String

        ' Only the first five lines are used, in a fixed order (reference no, bill no, bill type,
        ' year control, date); any later lines are read and ignored.
        Do While Not EOF(1)
            HdrCount = HdrCount + 1
            ap = LineInput(1)
            If HdrCount = 1 Then
                ' The text after the colon is converted implicitly to Double, so it must be
                ' numeric. If a line has no colon, InStr returns 0 and Mid starts at 1, so the
                ' whole line is used.
                DblPRnt = Mid(ap$, InStr(1, ap$, ":") + 1)
                PrnRefNo = DblPRnt
            ElseIf HdrCount = 2 Then

                DblTmpCus = Mid(ap$, InStr(1, ap$, ":") + 1)
                PrnBillNo = DblTmpCus
            ElseIf HdrCount = 3 Then

                StrBillCust = Mid(ap$, InStr(1, ap$, ":") + 1)
                PrnBillType = StrBillCust
            ElseIf HdrCount = 4 Then
                StrCounName = Mid(ap$, InStr(1, ap$, ":") + 1)
                PrnYearControl = StrCounName
            ElseIf HdrCount = 5 Then
                ' The parsed date is formatted to dd/MMM/yyyy and converted back into a Date,
                ' which keeps only the calendar day; PrnBillDate keeps the formatted text for
                ' printing.
                DtStockDate = CDate(Mid(ap$, InStr(1, ap$, ":") + 1)).ToString("dd/MMM/yyyy")
                PrnBillDate = CDate(Mid(ap$, InStr(1, ap$, ":") + 1)).ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)

        ' Selects the coupon by reference number, issue number, year control and date, and
        ' excludes rows whose de flag is 'Y'. Single quotes in the year control are doubled so
        ' they stay inside the SQL string literal.
        StrSQL = "select * from GiftCoupon C where refno=" & Val(DblPRnt) & " and RecIssNo=" & Val(DblTmpCus)
        StrSQL = StrSQL & " and yearcontrol='" & Replace(Trim(StrCounName), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & DtStockDate.ToString("dd/MMM/yyyy") & "' "
        ' The coupon is read through TranCon, while the customer lookup further down uses MainCon.
        Dim ConReader As SqlDataReader = SKDATA(StrSQL, TranCon)

        Dim BilBranch As Integer = 0


        ' Only the first matching row is used. If no row matches, the branch and customer code
        ' stay 0.
        If ConReader.Read Then
            BilBranch = Val(ConReader.Item("Branch") & "")
            BillCus = Val(ConReader.Item("CusCode") & "")
        End If

        RowMrgBillHdr = 30
        ColCnt = 60
        If UCase(Trim(compcode)) = "SRRC4" Then
            ColCnt = 45
        End If
        RowCnt = 0
        ' The three formats differ only in alignment (left, right, centre). LineLimit keeps a line
        ' from being drawn partly clipped when it does not fit the layout rectangle's height.
        StrFormat = New StringFormat()
        StrFormat.Alignment = StringAlignment.Near
        StrFormat.FormatFlags = StringFormatFlags.LineLimit

        StrFormatRt = New StringFormat()
        StrFormatRt.Alignment = StringAlignment.Far
        StrFormatRt.FormatFlags = StringFormatFlags.LineLimit

        StrFormatCt = New StringFormat()
        StrFormatCt.Alignment = StringAlignment.Center
        StrFormatCt.FormatFlags = StringFormatFlags.LineLimit

        RectF1 = New RectangleF(80, 0, 150, 15)

        PenBill = New Pen(Color.Black, 1.0)
        'Set Font

        Bold04 = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        ' The font is requested by family name; if that family is not installed, GDI+ substitutes
        ' a default family at the same size and style.
        Bold65 = New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        Bold08 = New Font("BebasNeue-Bold", 7, FontStyle.Regular)
        Bold09 = New Font("BebasNeue-Bold", 7, FontStyle.Bold)
        Bold10 = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        Bold11 = New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        Bold18 = New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        Bold19 = New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        Bold20 = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        Bold21 = New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        Bold12 = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        Bold13 = New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        Bold14 = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        Bold15 = New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        Bold16 = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        Bold17 = New Font("BebasNeue-Bold", 14, FontStyle.Bold)


        Bold1455 = New Font("Times New Roman", 16, FontStyle.Bold)

        Bold63 = New Font("Times New Roman", 12, FontStyle.Bold)
        BoldReg12 = New Font("Times New Roman", 12, FontStyle.Regular)

        Bold67 = New Font("Times New Roman", 14, FontStyle.Bold)
        BoldReg14 = New Font("Times New Roman", 14, FontStyle.Regular)


        Bold62 = New Font("Lucida Console", 10, FontStyle.Bold)

        B18Brush = New SolidBrush(Color.Black)

        ' The bold 7-point font is released and the same variable is reused for an 8-point
        ' monospaced font, which is disposed with the others at the end.
        Bold09.Dispose()
        Bold09 = New Font("Lucida Console", 8, FontStyle.Regular)

        ' Geometry for both frames: YLen is the top edge at 19, Y1 the bottom edge at 520, X1 the
        ' left edge and XLen the 380-unit width, so the first frame spans x 19 to 399.
        YLen = 19
        X1 = 19
        Y1 = 520
        XLen = 380

        'Print Rectangle Box 1
        e.Graphics.DrawLine(PenBill, X1, YLen, X1, Y1)
        e.Graphics.DrawLine(PenBill, X1 + XLen, YLen, X1 + XLen, Y1)
        e.Graphics.DrawLine(PenBill, X1, YLen, XLen + X1, YLen)
        e.Graphics.DrawLine(PenBill, X1, Y1, XLen + X1, Y1)

        ' Moves the second frame 10 units to the right of the first, so it spans x 409 to 789.
        X1 = X1 + XLen + 10
        'Print Rectangle Box 2
        e.Graphics.DrawLine(PenBill, X1, YLen, X1, Y1)
        e.Graphics.DrawLine(PenBill, X1 + XLen, YLen, X1 + XLen, Y1)
        e.Graphics.DrawLine(PenBill, X1, YLen, XLen + X1, YLen)
        e.Graphics.DrawLine(PenBill, X1, Y1, XLen + X1, Y1)

        ' Restarts the text cursor at the first frame's left edge; the same value is used again at
        ' the end of the pass to reach the second frame.
        X1 = 19
        ColCnt = X1
        RowMrgBillHdr = 30
        LoopChk = 0

        ' The body runs twice: after the first pass LoopChk is 1 and the condition holds, and
        ' after the second it is 2, so the loop exits. The first pass draws into the left frame
        ' and the second into the right.
        Do
            ' Picks the header for the current company code. SRRC4, and any code not listed, draws
            ' no header, so the coupon title starts at row 1 at the top of the frame.
            If UCase(Trim(compcode)) = "SRRA7" Then
                StrPrint = "NORTHSTAR ORNAMENTS"
                ' Header lines are centred in a 675-unit-wide rectangle, wider than a single
                ' 380-unit frame. For example, on the first pass it runs from x 24 to 699.
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold1455, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2
                StrPrint = "12, FIRST MAIN ROAD, SAMPLE NAGAR, SAMPLETOWN - 600 001."
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "PH : 90000 00001, 90000 00002"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 5, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "GSTIN : 00AAAAA0001A1Z1"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 10, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2
                ' The divider starts 27 units left of the cursor and always ends at x 760,
                ' whatever the pass.
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, ColCnt + -27, (RowCnt * 20) + RowMrgBillHdr + 10, 760, (RowCnt * 20) + RowMrgBillHdr + 10)

            ElseIf UCase(Trim(compcode)) = "SRRB8" Then

                ' PictureBox.Load reads the image from disk on every page and throws if the file
                ' is missing; the image is then drawn at the given size, which scales it.
                PhotoPictureLogo.Load(SKCurDir & "/CompLogo1.png")
                PhotoPictureLogo.Refresh()
                e.Graphics.DrawImage(PhotoPictureLogo.Image, ColCnt - 15, 15, 20, 15)

                PhotoPictureLogo1.Load(SKCurDir & "/CompLogo2.png")
                PhotoPictureLogo1.Refresh()
                e.Graphics.DrawImage(PhotoPictureLogo1.Image, ColCnt - 15, 30, 20, 15)


                PhotoPictureLogo2.Load(SKCurDir & "/CompLogo.png")
                PhotoPictureLogo2.Refresh()
                ' This third image is drawn at 225 by 175 from near the top of the page, so it
                ' lies beneath the header text drawn next.
                e.Graphics.DrawImage(PhotoPictureLogo2.Image, ColCnt - 60, 5, 225, 175)

                StrPrint = "BLUEMOON BULLION"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold1455, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2
                StrPrint = "Regd. Office : 2/10, Sample Complex, Market Street, Sampletown - 600 002."
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "Showroom : Lake View, Second Main Road, Sampletown - 600 003."
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "CELL : 90000 00003"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 5, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "GSTIN : 00AAAAA0002A1Z2"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 10, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2

                ' Adds one extra blank row after the GSTIN line, so the divider sits one row lower
                ' than in branches that advance by two only.
                RowCnt = RowCnt + 1
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, ColCnt + -27, (RowCnt * 20) + RowMrgBillHdr + 10, 760, (RowCnt * 20) + RowMrgBillHdr + 10)

            ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                StrPrint = "Riverbend Traders"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold1455, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2
                StrPrint = "4/2, Garden Nagar,"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "Sampletown - 600 004."
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "CELL : +91-90000-00004"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 5, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "GSTIN : 00AAAAA0003A1Z3"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 10, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2
                RowCnt = RowCnt + 1
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, ColCnt + -27, (RowCnt * 20) + RowMrgBillHdr + 10, 760, (RowCnt * 20) + RowMrgBillHdr + 10)

            ElseIf UCase(Trim(compcode)) = "SRRB2" Then
                PhotoPictureLogo.Load(SKCurDir & "/CompLogo.jpg")
                PhotoPictureLogo.Refresh()
                e.Graphics.DrawImage(PhotoPictureLogo.Image, ColCnt + 15, 15, 100, 100)

                StrPrint = "SUNRISE ORNAMENT HOUSE"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold1455, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2
                StrPrint = "7/1, Temple Road, Sample Colony, Sampletown - 600 005."
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "CELL : 90000 00005"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 5, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)

                RowCnt = RowCnt + 1
                StrPrint = "GSTIN : 00AAAAA0004A1Z4"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 10, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2

                e.Graphics.DrawLine(System.Drawing.Pens.Gray, ColCnt + -27, (RowCnt * 20) + RowMrgBillHdr + 10, 760, (RowCnt * 20) + RowMrgBillHdr + 10)

            ElseIf UCase(Trim(compcode)) = "SRRP0" Then

                StrPrint = "MAPLE GEMS"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold1455, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2
                StrPrint = "3-1/20. Station Main Road, Sample Village, SAMPLETOWN - 600 006."
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "PH : 0400 - 000 0006, 90000 00006, 90000 00007"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 5, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)

                RowCnt = RowCnt + 1
                StrPrint = "GSTIN : 00AAAAA0005A1Z5"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 10, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2

                e.Graphics.DrawLine(System.Drawing.Pens.Gray, ColCnt + -27, (RowCnt * 20) + RowMrgBillHdr + 10, 760, (RowCnt * 20) + RowMrgBillHdr + 10)

            ElseIf UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Then
                ' Unlike the other branches, this header is sized to a single frame: the logo is
                ' centred near x 159 at the top margin, and the text below uses the frame width
                ' XLen.
                PhotoPictureLogo.Load(SKCurDir & "/CompLogo.jpg")
                PhotoPictureLogo.Refresh()
                e.Graphics.DrawImage(PhotoPictureLogo.Image, ColCnt + 140, RowMrgBillHdr, 100, 100)
                ' Jumps the cursor to row 5 (y = 130) so the text starts below the 100-unit-high
                ' logo drawn at y 30.
                RowCnt = 5
                StrPrint = "HILLTOP GEMS AND CO"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr - 5, XLen, 40)
                e.Graphics.DrawString(StrPrint, Bold1455, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "5/100, Sample Complex, Park Nagar(OPP)"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, XLen, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "SAMPLETOWN - 600 007."
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, XLen, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "PH : 0400 - 0000008"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, XLen, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "GSTIN : 00AAAAA0006A1Z6"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, XLen, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1

                ' This divider spans exactly one frame, from the cursor to the cursor plus XLen.
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, ColCnt, (RowCnt * 20) + RowMrgBillHdr + 10, XLen + ColCnt, (RowCnt * 20) + RowMrgBillHdr + 10)

            ElseIf UCase(Trim(compcode)) = "SRRV0" Then
                StrPrint = "CEDAR ORNAMENTS"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold1455, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2
                StrPrint = "No9. Near Clock Tower, Bazaar Street, SAMPLETOWN - 600 008."
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "PH : 90000 00009"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 5, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold20, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 1
                StrPrint = "GSTIN : "
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr + 10, 675, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormatCt)
                RowCnt = RowCnt + 2
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, ColCnt + -27, (RowCnt * 20) + RowMrgBillHdr + 10, 760, (RowCnt * 20) + RowMrgBillHdr + 10)

            ElseIf UCase(Trim(compcode)) = "SRRC4" Then
            End If


            ' The rest of the pass is common to all companies and is laid out within one frame,
            ' mostly using widths up to XLen.
            RowCnt = RowCnt + 1
            StrPrint = "LUCKY DRAW COUPON"
            RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr - 5, XLen, 40)
            e.Graphics.DrawString(StrPrint, Bold1455, Brushes.Black, RectF1, StrFormatCt)

            RowCnt = RowCnt + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, ColCnt, (RowCnt * 20) + RowMrgBillHdr + 10, XLen + ColCnt, (RowCnt * 20) + RowMrgBillHdr + 10)

            RowCnt = RowCnt + 1
            ' The label, colon and value use fixed column offsets: label at +5 (60 wide), colon at
            ' +65 (10 wide), value at +75.
            StrPrint = "No"
            RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 60, 40)
            e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormat)
            StrPrint = ":"
            RectF1 = New RectangleF(ColCnt + 5 + 60, (RowCnt * 20) + RowMrgBillHdr, 10, 40)
            e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormat)

            ' The coupon number is the company prefix, then the bill number, a slash and the
            ' branch. For example, prefix GC, bill 125 and branch 2 print as GC125/2; with no
            ' coupon row the branch prints as 0.
            StrPrint = Trim(StrCompanyPrefix) & PrnBillNo & "/" & Val(BilBranch)
            RectF1 = New RectangleF(ColCnt + 5 + 60 + 10, (RowCnt * 20) + RowMrgBillHdr, 150, 40)
            e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormat)

            StrPrint = "Date"
            ' The date sits in the right half of the same row: label at +220, colon at +260, value
            ' at +270 in a 115-unit-wide area.
            RectF1 = New RectangleF(ColCnt + 5 + 215, (RowCnt * 20) + RowMrgBillHdr, 50, 40)
            e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormat)
            StrPrint = ":"
            RectF1 = New RectangleF(ColCnt + 5 + 255, (RowCnt * 20) + RowMrgBillHdr, 10, 40)
            e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormat)
            StrPrint = PrnBillDate
            RectF1 = New RectangleF(ColCnt + 5 + 255 + 10, (RowCnt * 20) + RowMrgBillHdr, 115, 40)
            e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormat)


            ' The customer is looked up by the code read from the coupon row, once per pass, so
            ' the query runs twice per page.
            Dim ConReader3 As SqlDataReader = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(BillCus), MainCon)
            If ConReader3.Read Then
                RowCnt = RowCnt + 1
                StrPrint = "Name"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 60, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormat)
                StrPrint = ":"
                RectF1 = New RectangleF(ColCnt + 5 + 60, (RowCnt * 20) + RowMrgBillHdr, 10, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormat)

                ' A blank salutation is replaced by Mr/Ms, and the text reads as salutation, " :
                ' ", then the customer name, in the bold 10-point font.
                StrPrint = IIf(Trim(ConReader3.Item("Salutation") & "") = "", "Mr/Ms", Trim(ConReader3.Item("Salutation") & "")) & " : " & ConReader3.Item("Cusname") & ""
                RectF1 = New RectangleF(ColCnt + 5 + 60 + 10, (RowCnt * 20) + RowMrgBillHdr, 290, 40)
                e.Graphics.DrawString(StrPrint, Bold21, Brushes.Black, RectF1, StrFormat)

                RowCnt = RowCnt + 1
                StrPrint = "Cell"
                RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr, 60, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormat)
                StrPrint = ":"
                RectF1 = New RectangleF(ColCnt + 5 + 60, (RowCnt * 20) + RowMrgBillHdr, 10, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormat)

                StrPrint = Trim(ConReader3.Item("Cell") & "")
                RectF1 = New RectangleF(ColCnt + 5 + 60 + 10, (RowCnt * 20) + RowMrgBillHdr, 290, 40)
                e.Graphics.DrawString(StrPrint, Bold14, Brushes.Black, RectF1, StrFormat)
            Else
                ' When no customer is found, the cursor advances the same two rows that the name
                ' and cell lines would use, so everything below stays at the same height.
                RowCnt = RowCnt + 2
            End If

            RowCnt = RowCnt + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, ColCnt, (RowCnt * 20) + RowMrgBillHdr + 10, XLen + ColCnt, (RowCnt * 20) + RowMrgBillHdr + 10)

            Dim pen3 As New Pen(Color.Black, 3)

            ' The 3-unit pen outlines an empty 290 by 40 area starting 45 units into the frame;
            ' nothing is drawn inside it.
            RowCnt = RowCnt + 1

            e.Graphics.DrawRectangle(pen3, ColCnt + 5 + 10 + 30, (RowCnt * 20) + RowMrgBillHdr + 10, 290, 40)
            pen3.Dispose()


            RowCnt = RowCnt + 1
            ' The draw date is fixed text, not taken from the file or the database.
            StrPrint = "Draw Date : 14/Jan/2025"
            RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr - 5, 380, 40)
            e.Graphics.DrawString(StrPrint, Bold1455, Brushes.Black, RectF1, StrFormatCt)

            ' Skips five rows to leave blank space above the signature captions.
            RowCnt = RowCnt + 5
            StrPrint = "Seller Signature"
            RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr - 5, 380, 40)
            e.Graphics.DrawString(StrPrint, Bold21, Brushes.Black, RectF1, StrFormat)

            ' Both captions share one row: the seller's is left-aligned in a 380-wide area, and
            ' the customer's is right-aligned in a 370-wide area, so it ends 5 units inside the
            ' frame's right edge.
            StrPrint = "Customer Signature"
            RectF1 = New RectangleF(ColCnt + 5, (RowCnt * 20) + RowMrgBillHdr - 5, 370, 40)
            e.Graphics.DrawString(StrPrint, Bold21, Brushes.Black, RectF1, StrFormatRt)

            ' Moves the cursor to the second frame (19 + 380 + 10 = 409) and resets the rows for
            ' the next pass; after the second pass these values are no longer used.
            ColCnt = X1 + XLen + 10
            RowMrgBillHdr = 30
            RowCnt = 0

            LoopChk = LoopChk + 1
        Loop While LoopChk = 1
        ' Everything fits on one page, so printing stops after this call.
        e.HasMorePages = False

        ' Frees the created fonts, brush and pen in one call; the fonts declared but never created
        ' are not in the list.
        DisposeAll(Bold04, Bold65, Bold08, Bold09, Bold10, Bold11, Bold18, Bold19, Bold20, Bold21, Bold12, Bold13, Bold14, Bold15, Bold16, Bold17, Bold1455, Bold63, BoldReg12, Bold67, BoldReg14, Bold62, B18Brush, PenBill)

    End Sub

End Class
