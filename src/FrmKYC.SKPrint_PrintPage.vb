' Prints a two-page customer information form for the KYC number typed into TxtKYCNo, drawing
' every label, value, rule and the customer photo directly with GDI+ in the PrintPage event of
' SKPrint. Each call runs the same query through SKDATA on MainCon and reads the first matching
' customer row. The page is chosen by the class field PrintCount. While it is 0, the personal,
' contact and address page is drawn, PrintCount is increased and another page is requested. Any
' other value draws the occupation, declaration and office-use page and ends the job.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Text.PrivateFontCollection
Partial Public Class FrmKYC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page, so the query, fonts, pens and string formats are all rebuilt on
    ''' every call. The only state that carries from one page to the next is PrintCount, which
    ''' nothing in this handler sets back to 0. It therefore has to read 0 when a print job starts,
    ''' or the first page is skipped.
    ''' </summary>
    Private Sub SKPrint_PrintPage(sender As System.Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim penBlack As Pen
        Dim penBlue As Pen
        Dim PrintNo As Integer
        Dim cenfmt As StringFormat
        Dim rectP1 As RectangleF
        Dim SalesRs As SqlDataReader
        ' Both pens are black. The 0.5-wide one is used only for the thin vertical sides of the
        ' boxed section headings, and the 1-wide one for borders and horizontal rules.
        penBlack = New Pen(Color.Black, 1)
        penBlue = New Pen(Color.Black, 0.5)
        cenfmt = New StringFormat
        ' LineLimit makes a layout rectangle show only whole lines. A title too tall for its
        ' 25-high box loses its last line instead of showing a clipped half line.
        cenfmt.Alignment = StringAlignment.Near
        cenfmt.FormatFlags = StringFormatFlags.LineLimit
        Dim ryt As StringFormat
        ryt = New StringFormat
        ryt.Alignment = StringAlignment.Far
        ryt.FormatFlags = StringFormatFlags.LineLimit
        Dim Top As Integer
        Dim StrPrint As String = ""
        Dim Left As Integer
        Dim H1 As Integer


        ' The near-aligned format is replaced with a centred one before any drawing. The titles
        ' drawn into 715-wide rectangles starting at x 55 are then centred between roughly x 55
        ' and x 770.
        cenfmt.Dispose()
        cenfmt = New StringFormat
        cenfmt.Alignment = StringAlignment.Center
        cenfmt.FormatFlags = StringFormatFlags.LineLimit


        ' This rectangle is reassigned before each title is drawn, so these starting numbers never
        ' reach the page.
        rectP1 = New RectangleF(80, 0, 150, 15)


        ' Single quotes in the typed KYC number are doubled, and the number is trimmed before it
        ' goes into the SQL text. Rows whose de column is 'Y' are excluded. The subquery adds
        ' BranchName from the Branch table; TOP 1 keeps it to at most one value, and a branch code
        ' with no match gives NULL. If more than one customer row matches, only the first one read
        ' is printed.
        SalesRs = SKDATA("Select *,(select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName " &
                        "from Customer D where isnull(de,'')<>'Y' and isnull(KYCNo,'')='" & Replace(Trim(TxtKYCNo.Text), "'", "''") & "'", MainCon)
        ' With no row, nothing is drawn. HasMorePages keeps its default of False, so the job ends
        ' after this blank page.
        If SalesRs.Read = False Then
            MsgBox("Invalid KYC No")
            ' The fonts are created only after this check, so only the pens and string formats
            ' exist here to be released.
            penBlack.Dispose()
            penBlue.Dispose()
            cenfmt.Dispose()
            ryt.Dispose()
            Exit Sub
        End If


        ' This sets the printer's default page settings to portrait. All coordinates below assume
        ' a portrait page about 770 wide and 1065 high in page units.
        SKPrint.DefaultPageSettings.Landscape = False 'make landscape

        ' Every row's y position is Top + 10 + PrintNo * 25, that is 20 + 25 per row, so row 6
        ' sits at y 170. Left is the base for every x position: labels at 60, colons at 235 and
        ' values at 245 in the left column, and 410, 520 and 530 in the right column.
        Top = 10
        Left = 50

        Dim FontRegular As Font
        Dim FontBold As Font
        Dim FontRegular10 As Font
        Dim FontRegular12 As Font
        Dim FontBold10 As Font
        Dim FontBold12 As Font


        ' Despite their names, FontRegular12 is bold and FontBold12 is regular. Headings and
        ' titles drawn with FontRegular12 come out bold, and the declaration and office-use lines
        ' drawn with FontBold12 come out regular.
        FontRegular = New Font("Arial", 8, FontStyle.Regular)
        FontBold = New Font("Arial", 8, FontStyle.Bold)
        FontRegular10 = New Font("Arial", 10, FontStyle.Regular)
        FontRegular12 = New Font("Arial", 12, FontStyle.Bold)
        FontBold10 = New Font("Arial", 10, FontStyle.Bold)
        FontBold12 = New Font("Arial", 12, FontStyle.Regular)

        ' PrintCount 0 selects the first page. Any other value, including values above 1, selects
        ' the second page.
        If PrintCount = 0 Then

            ' The page frame runs from x 55 to x 765. The side lines span y 5 to 1065, and the
            ' second page draws the same frame.
            e.Graphics.DrawLine(penBlack, Left + 5, 5, Left + 5, 1065) 'LEFT
            e.Graphics.DrawLine(penBlack, 765, 5, 765, 1065) 'RIGHT

            ' H1 is never assigned, so it is 0, and the top edge lands at y 0 - 20 + 25 = 5,
            ' meeting the tops of the side lines.
            e.Graphics.DrawLine(penBlack, Left + 5, H1 - 20 + 25, 765, H1 - 20 + 25) 'TOP
            e.Graphics.DrawLine(penBlack, 765, 1065, Left + 5, 1065) 'BOTTOM

            PrintNo = 0

            ' The company code is trimmed and upper-cased before the comparison, so case and
            ' surrounding spaces do not matter. Only the six listed codes get the first heading;
            ' every other code gets the second.
            If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "LANVALIO83" Then
                StrPrint = "LORLABEX"
            Else
                StrPrint = "LANVALIO SOFTWARE SERVICES"
            End If

            ' Title rows 0 to 3 each get a 715-by-25 rectangle. Row 0 starts at y 20 and row 3 at
            ' y 95.
            rectP1 = New RectangleF(Left + 5, Top + 10 + PrintNo * 25, 715, 25)
            e.Graphics.DrawString(StrPrint, FontRegular12, Brushes.Black, rectP1, cenfmt)
            PrintNo = PrintNo + 1

            ' This value is always replaced by the If below. For codes outside the list the second
            ' title is an empty string, but its row is still used, so the rest of the layout stays
            ' in the same place.
            StrPrint = "மாதிரி நிதி நிறுவனம்"
            If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "LANVALIO83" Then
                StrPrint = "தங்க அரண்மனை"
            Else
                StrPrint = ""
            End If

            rectP1 = New RectangleF(Left + 5, Top + 10 + PrintNo * 25, 715, 25)
            e.Graphics.DrawString(StrPrint, FontRegular12, Brushes.Black, rectP1, cenfmt)
            PrintNo = PrintNo + 1


            StrPrint = "KNOW YOUR CUSTOMER"
            rectP1 = New RectangleF(Left + 5, Top + 10 + PrintNo * 25, 715, 25)
            e.Graphics.DrawString(StrPrint, FontRegular12, Brushes.Black, rectP1, cenfmt)
            PrintNo = PrintNo + 1

            StrPrint = "உங்கள் வாடிக்கையாளரைத் தெரிந்து கொள்ளுங்கள் (KYC)"
            rectP1 = New RectangleF(Left + 5, Top + 10 + PrintNo * 25, 715, 25)
            e.Graphics.DrawString(StrPrint, FontRegular12, Brushes.Black, rectP1, cenfmt)
            ' Adding 2 leaves row 4 empty and puts the boxed heading on row 5.
            PrintNo = PrintNo + 2
            ' The heading box is drawn as four lines around row 5. The top edge is at y 145 - 5 =
            ' 140 and runs from x 85 to x 735; after PrintNo moves to 6, the bottom edge is at y
            ' 170.
            e.Graphics.DrawLine(penBlack, 735, Top + 10 + PrintNo * 25 - 5, Left + 35, Top + 10 + PrintNo * 25 - 5)
            StrPrint = "CUSTOMER INFORMATION FORM (வாடிக்கையாளர் தகவல் படிவம்)"
            e.Graphics.DrawString(StrPrint, FontRegular12, Brushes.Black, Left + 10 + 40, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1
            e.Graphics.DrawLine(penBlack, 735, Top + 10 + PrintNo * 25, Left + 35, Top + 10 + PrintNo * 25)
            ' The sides run from the top edge of the previous row, which is y 140, down to the
            ' bottom edge, y 170, closing the box around the heading text.
            e.Graphics.DrawLine(penBlue, Left + 35, Top + 10 + (PrintNo - 1) * 25 - 5, Left + 35, Top + 10 + PrintNo * 25)
            e.Graphics.DrawLine(penBlue, 735, Top + 10 + (PrintNo - 1) * 25 - 5, 735, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1
            ' The photo comes from PhotoPicture1 on the form, not from the query. It fills x 610
            ' to 760 and y 195 to 345, beside rows 7 to 13, so anything added to the right column
            ' in those rows shares that space. DrawImage does not accept a null image, so the
            ' picture box must hold one.
            e.Graphics.DrawImage(PhotoPicture1.Image, Left + 10 + 550, Top + 10 + PrintNo * 25, 150, 150)
            StrPrint = "Name"
            ' Each field is drawn as three separate strings at fixed x positions: label, colon,
            ' value. Values are not wrapped or cut, so a long value runs on to the right.
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            ' Adding an empty string turns a NULL column into an empty string before Trim, so
            ' missing values print as blanks.
            StrPrint = Trim(SalesRs.Item("CusName") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Gender"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("Gender") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)


            ' Minor shares row 8 with Gender, using the right-column positions.
            StrPrint = "Minor"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 450, Top + 10 + PrintNo * 25)
            ' Only "N" in any case prints No. A blank or any other value prints Yes.
            StrPrint = IIf(UCase(Trim(SalesRs.Item("Minor") & "")) = "N", "No", "Yes")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Marital Status"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            ' Only "S" prints Single. A blank or any other value prints Married.
            StrPrint = IIf(UCase(Trim(SalesRs.Item("MaritalStatus") & "")) = "S", "Single", "Married")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Senior Citizen"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            ' As with Minor, only "N" prints No, and a blank column prints Yes.
            StrPrint = IIf(UCase(Trim(SalesRs.Item("SeniorCitizen") & "")) = "N", "No", "Yes")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Date of Birth"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            ' A blank date prints nothing. Otherwise the "yyy" pattern shows the year with at
            ' least three digits, so a four-digit year prints in full, for example 05/Mar/1990.
            StrPrint = IIf(Trim(SalesRs.Item("DateofBirth") & "") = "", "", Format(SalesRs.Item("DateofBirth"), "dd/MMM/yyy"))
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            StrPrint = "Age"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 450, Top + 10 + PrintNo * 25)
            ' Age is printed exactly as stored and is not worked out from the date of birth.
            StrPrint = Trim(SalesRs.Item("Age") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Father's Name"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            ' The Father's Name row takes its value from the sof column.
            StrPrint = Trim(SalesRs.Item("sof") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Name of Spouse"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("spouseName") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "No of Children"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("NoOfChildren") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Name of Guardian(If Minor)"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("GuardianName") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Relationship With Minor"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("GuardianRelationShip") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Phone No.(Land Line)"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("Phone") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Mobile"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("Cell") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            StrPrint = "Whatsapp No"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 450, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("WhatsappNo") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Email ID"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("Email") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1

            StrPrint = "Pan Card No"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("PanNo") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            StrPrint = "GST No"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 450, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("GstNos") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Aadhar No"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("AadharNo") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)


            ' The IFSC label and value appear only when the code is not blank, but the row advance
            ' below runs either way, so the Bank Account row does not move up.
            If Trim(SalesRs.Item("IFSCCode") & "") <> "" Then

                StrPrint = "IFSC Code"
                e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
                StrPrint = ":"
                e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 450, Top + 10 + PrintNo * 25)
                StrPrint = Trim(SalesRs.Item("IFSCCode") & "")
                e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            End If
            PrintNo = PrintNo + 1

            StrPrint = "Bank Account"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("BankAcNo") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            StrPrint = "Bank Name"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 450, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("BankName") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1

            StrPrint = "Demat Account"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            ' The Demat answer is worked out from DematBankName: blank prints No, and any text
            ' prints Yes. The same column fills the DP Name value beside it.
            StrPrint = IIf(UCase(Trim(SalesRs.Item("DematBankName") & "")) = "", "No", "Yes")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            StrPrint = "DP Name"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 450, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("DematBankName") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            ' The second heading box is narrower than the first, running from x 115 to x 705. Its
            ' top edge is at row 25, so y 640 - 5 = 635.
            PrintNo = PrintNo + 2
            e.Graphics.DrawLine(penBlack, 705, Top + 10 + PrintNo * 25 - 5, Left + 65, Top + 10 + PrintNo * 25 - 5)
            StrPrint = "COMMUNICATION DETAILS (தகவல் தொடர்புக்கான விபரங்கள்)"
            e.Graphics.DrawString(StrPrint, FontRegular12, Brushes.Black, Left + 10 + 60, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1
            e.Graphics.DrawLine(penBlack, 705, Top + 10 + PrintNo * 25, Left + 65, Top + 10 + PrintNo * 25)
            e.Graphics.DrawLine(penBlue, Left + 65, Top + 10 + (PrintNo - 1) * 25 - 5, Left + 65, Top + 10 + PrintNo * 25)
            e.Graphics.DrawLine(penBlue, 705, Top + 10 + (PrintNo - 1) * 25 - 5, 705, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1
            StrPrint = "Permanent Address (நிரந்தர முகவரி)"
            ' The two address titles are raised 10 units above row 27 so they sit closer to the
            ' box above them.
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25 - 10)
            StrPrint = "Communication(தொடர்பு கொள்ளும்) Address"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 375, Top + 10 + PrintNo * 25 - 10)

            PrintNo = PrintNo + 1
            ' A full-width rule between the page borders separates the address titles from the
            ' address rows, at y 720 - 10 = 710.
            e.Graphics.DrawLine(penBlack, 765, Top + 10 + PrintNo * 25 - 10, Left + 5, Top + 10 + PrintNo * 25 - 10)

            ' From here each address field is drawn twice. The left copy uses label 60, colon 170
            ' and value 180; the right copy uses label 410, colon 520 and value 530. Both copies
            ' read the same record columns, so the two addresses print the same text.
            StrPrint = "Door No/Address"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 110, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            ' DoorNo and Add1 are joined with a comma only when DoorNo is present. For example,
            ' "12" and "Main Road" give "12, Main Road", while a blank DoorNo gives just "Main
            ' Road".
            StrPrint = IIf(Trim(SalesRs.Item("DoorNo") & "") = "", "", Trim(SalesRs.Item("DoorNo") & "") & ", ") & Trim(SalesRs.Item("Add1") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 120, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 470, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            ' Add2 and Add3 are joined the same way, on a line with no label that starts at the
            ' label position of each column.
            StrPrint = IIf(Trim(SalesRs.Item("Add2") & "") = "", "", Trim(SalesRs.Item("Add2") & "") & ", ") & Trim(SalesRs.Item("Add3") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            StrPrint = "Street/Area"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 110, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("Area") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 120, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 470, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            StrPrint = "Post Office"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 110, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            ' The Post Office row shows the Taluca column.
            StrPrint = Trim(SalesRs.Item("Taluca") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 120, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 470, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            StrPrint = "City/District"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 110, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("District") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 120, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 470, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1

            StrPrint = "State"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 110, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("State") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 120, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 470, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1

            StrPrint = "Pincode"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 110, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 460, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("Pincode") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 120, Top + 10 + PrintNo * 25)
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 470, Top + 10 + PrintNo * 25)


            PrintNo = PrintNo + 1
            ' A full-width rule at row 35, y 895, closes the address block.
            e.Graphics.DrawLine(penBlack, 765, Top + 10 + PrintNo * 25, Left + 5, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1

            ' These last rows reuse the narrower address-style positions, with the colon at 170
            ' and the value at 180, rather than the 235/245 used in the upper part of the page.
            StrPrint = "Religion"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 110, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("Religion") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 120, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            StrPrint = "Category"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 110, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("CastDetails") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 120, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            StrPrint = "Qualification"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 110, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("Qualy") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 120, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            StrPrint = "Annual Income"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 110, Top + 10 + PrintNo * 25)
            ' Annual Income is printed as stored, with no number formatting. It falls on row 39 at
            ' y 995, which leaves 70 units above the bottom border at 1065.
            StrPrint = Trim(SalesRs.Item("AnnInCome") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 120, Top + 10 + PrintNo * 25)


            ' Raising PrintCount is what makes the next PrintPage call draw the second page.
            ' HasMorePages True tells the print framework to raise that call.
            PrintCount = PrintCount + 1
            e.HasMorePages = True
        Else

            ' The second page starts again from row 0 at y 20 inside the same frame. It reads the
            ' record it fetched for itself above, not the row read for the first page.
            e.Graphics.DrawLine(penBlack, Left + 5, 5, Left + 5, 1065) 'LEFT
            e.Graphics.DrawLine(penBlack, 765, 5, 765, 1065) 'RIGHT

            e.Graphics.DrawLine(penBlack, Left + 5, H1 - 20 + 25, 765, H1 - 20 + 25) 'TOP
            e.Graphics.DrawLine(penBlack, 765, 1065, Left + 5, 1065) 'BOTTOM

            PrintNo = 0

            StrPrint = "OCCUPATION"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("Occupations") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            StrPrint = "Others (Specify)"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("OtherRemarks") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            StrPrint = "If Salaried, Employer Type"
            ' Only this label and its colon use the bold 10-point font. The value stays regular.
            e.Graphics.DrawString(StrPrint, FontBold10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontBold10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("SalaryType") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            ' Adding 2 leaves a blank row before the Employer Details heading at row 4. The
            ' heading has a colon but no value of its own; the three rows after it carry the
            ' details.
            PrintNo = PrintNo + 2
            StrPrint = "Employer Details"
            e.Graphics.DrawString(StrPrint, FontRegular12, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular12, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            StrPrint = "Employer Name"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("EmployerName") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            StrPrint = "Designation"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("EmpDesignation") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            StrPrint = "Location"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 175, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("EmpLocation") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 185, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 2
            StrPrint = "Declaration (உறுதிமொழி) :"
            e.Graphics.DrawString(StrPrint, FontRegular12, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 2
            ' The declaration is broken into lines by hand, since DrawString is given a point and
            ' not a rectangle, so nothing wraps automatically. The first line is indented 55 units
            ' more than the lines that follow.
            StrPrint = "I hereby certify that the information provided above is true and correct (நான் இதன்"
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 55, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1
            StrPrint = "மூலம் மேலே வழங்கிய தகவல்கள் அனைத்தும் உண்மையான மற்றும்"
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 10, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1
            StrPrint = "சரியானவை என்று உறுதி அளிக்கிறேன்."
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 10, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 2

            ' The name printed here is read again from CusName. The signature field has only a
            ' label and a colon, leaving space for a handwritten signature.
            StrPrint = "Name (பெயர்)"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 110, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("CusName") & "")
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 120, Top + 10 + PrintNo * 25)

            StrPrint = "Signature (கையொப்பம்)"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 525, Top + 10 + PrintNo * 25)


            ' The office-use heading box uses the same geometry as the communication box on page
            ' one, x 115 to 705, with its top edge at row 18, so y 470 - 5 = 465.
            PrintNo = PrintNo + 3
            e.Graphics.DrawLine(penBlack, 705, Top + 10 + PrintNo * 25 - 5, Left + 65, Top + 10 + PrintNo * 25 - 5)
            StrPrint = "FOR OFFICE USE ONLY (அலுவலகப் பயன்பாட்டுக்கு மட்டும்)"
            e.Graphics.DrawString(StrPrint, FontRegular12, Brushes.Black, Left + 10 + 60, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 1
            e.Graphics.DrawLine(penBlack, 705, Top + 10 + PrintNo * 25, Left + 65, Top + 10 + PrintNo * 25)
            e.Graphics.DrawLine(penBlue, Left + 65, Top + 10 + (PrintNo - 1) * 25 - 5, Left + 65, Top + 10 + PrintNo * 25)
            e.Graphics.DrawLine(penBlue, 705, Top + 10 + (PrintNo - 1) * 25 - 5, 705, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 2
            StrPrint = "Branch (கிளை)"
            ' In this block the labels and values use the 12-point face, while the colons use the
            ' 10-point one. The colons sit at x 270 and the values at x 280.
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 210, Top + 10 + PrintNo * 25)
            ' BranchName comes from the subquery on the Branch table. It prints blank when the
            ' customer's Branch code has no match there.
            StrPrint = Trim(SalesRs.Item("BranchName") & "")
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 220, Top + 10 + PrintNo * 25)

            StrPrint = "Branch Code"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 500, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 600, Top + 10 + PrintNo * 25)
            ' The branch code printed here is the raw Branch column of the customer row.
            StrPrint = Trim(SalesRs.Item("Branch") & "")
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 610, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 2
            StrPrint = "ID/Address Proof Submitted"
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 210, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("SubmitedIDProof") & "")
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 220, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 2
            StrPrint = "ID/Address Proof No"
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 210, Top + 10 + PrintNo * 25)
            StrPrint = Trim(SalesRs.Item("IDProofNo") & "")
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 220, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 2
            StrPrint = "KYC No"
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)
            StrPrint = ":"
            e.Graphics.DrawString(StrPrint, FontRegular10, Brushes.Black, Left + 10 + 210, Top + 10 + PrintNo * 25)
            ' The KYC number printed is the one stored in the record, not the text typed into the
            ' box. The two match apart from the trimming the query applies.
            StrPrint = Trim(SalesRs.Item("KYCNo") & "")
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 220, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 2
            StrPrint = "Certified that the copies of the ID Proof submitted by the customer have been verified"
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 60, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1
            StrPrint = "with the originals."
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 10, Top + 10 + PrintNo * 25)

            PrintNo = PrintNo + 2
            StrPrint = "வாடிக்கையாளரால் சமர்ப்பிக்கப்பட்ட அடையாளச் சான்றுகளின்"
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 60, Top + 10 + PrintNo * 25)
            PrintNo = PrintNo + 1
            StrPrint = "நகல்கள் ஒரிஜினல்களுடன் சரிபார்க்கப்பட்டது என்று சான்றளிக்கின்றேன்."
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 10, Top + 10 + PrintNo * 25)

            ' Adding 6 leaves room for the manager's signature above the Date and Branch Manager
            ' line. That line falls on row 39, y 995, the same depth as the last row on page one.
            PrintNo = PrintNo + 6
            StrPrint = "Date (தேதி)"
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10, Top + 10 + PrintNo * 25)

            StrPrint = "Branch Manager (கிளை மேலாளர்)"
            e.Graphics.DrawString(StrPrint, FontBold12, Brushes.Black, Left + 10 + 350, Top + 10 + PrintNo * 25)
            ' This ends the job after two pages. PrintCount is left at 1, so a new job draws only
            ' the second page unless PrintCount is set back to 0 first.
            e.HasMorePages = False
        End If
        ' Every font, pen and string format built in this call is released before it returns, on
        ' both page paths.
        FontRegular.Dispose()
        FontBold.Dispose()
        FontRegular10.Dispose()
        FontRegular12.Dispose()
        FontBold10.Dispose()
        FontBold12.Dispose()
        penBlack.Dispose()
        penBlue.Dispose()
        cenfmt.Dispose()
        ryt.Dispose()
    End Sub

End Class
