' Reads five header values from SupSalPrint.txt in SKCurDir and uses them to rebuild C1FlexGrid2
' as an on-screen bill. The grid gets a date row, a cash or credit label, column headings, one row
' per Dpurchase detail line, a totals row and then the customer's details. The file must be read
' first, because every query filters on its report number, report type, year code and date. Detail
' lines are read through TranCon and the customer through MainCon. The grid's Escape key hides it
' and hands focus back to Msf.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Private Sub ViewShow()
        Dim LabelGalveza As String = ""


        Dim ReportNo, ReportType As Double
        Dim BDate As Date
        Dim YearCode As String = ""
        Dim strB As String
        Dim H(5) As String
        Dim SubTot As Double = 0
        Dim FileOpen1 As Integer
        Dim SubTotPcs As Double = 0
        Dim totitems, SubTotAmt, TotAmt As Double
        Dim VRate As Double
        totitems = 0
        TotAmt = 0
        VRate = 0
        SubTot = 0
        SubTotPcs = 0
        totitems = 0
        TotAmt = 0
        SubTotAmt = 0
        ' Only lines one to five are used, and each value is the text after the line's first
        ' colon. With no colon, InStr returns 0, so Mid starts at 1 and takes the whole line.
        ' Lines past five are read and ignored, and a shorter file leaves the later variables at
        ' their defaults.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        FileOpen1 = 0
        Do While Not EOF(1)
            FileOpen1 = FileOpen1 + 1
            ap = LineInput(1)
            Select Case FileOpen1
                Case 1
                    ' Assigning the string to a Double converts it implicitly, so text that is not
                    ' numeric raises an error here.
                    ReportNo = Mid(ap, InStr(1, ap, ":") + 1)
                Case 2
                    ReportType = Mid(ap, InStr(1, ap, ":") + 1)
                Case 3
                    strB = Mid(ap, InStr(1, ap, ":") + 1)
                Case 4
                    YearCode = Mid(ap, InStr(1, ap, ":") + 1)
                Case 5
                    ' The date is parsed, turned into dd/MMM/yyyy text and converted back to a
                    ' Date, which keeps only the day part in BDate.
                    Dim TEMPDATE As Date = Mid(ap, InStr(1, ap, ":") + 1)
                    BDate = TEMPDATE.ToString("dd/MMM/yyyy")
            End Select
        Loop
        FileClose(1)


        ' Rows and columns are dropped before six fresh columns are made, so nothing from an
        ' earlier bill survives. Column 0 has zero width, which hides it, and the visible widths
        ' add up to 550 within the grid's 575.
        With C1FlexGrid2
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 0
            .Cols.Count = 6
            .Width = 575
            .Cols(0).Width = 0
            .Cols(1).Width = 250
            .Cols(2).Width = 50
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 100

            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = Format(BDate, "dd/MMM/yyyy")
            Dim style1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            style1 = .Styles.Add("Yellow")
            style1.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, style1)
            .SetCellStyle(.Rows.Count - 1, 2, style1)
            .SetCellStyle(.Rows.Count - 1, 3, style1)
            .SetCellStyle(.Rows.Count - 1, 4, style1)
            .SetCellStyle(.Rows.Count - 1, 5, style1)

            '----- Cash Or Credit Bill 
            Dim rs As SqlDataReader = SKDATA("Select * from Dpurchase S where refno=" & Val(ReportNo) & " and RecIssNo=" & Val(ReportType) & " and yearcontrol='" & Replace(Trim(YearCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BDate.ToString("dd/MMM/yyyy") & "' and isnull(BillType,'')='CR'", TranCon)
            If rs.Read Then
                LabelGalveza = "CREDIT BILL"
            Else
                rs.Close()
                LabelGalveza = "CASH BILL"
            End If
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = LabelGalveza
            Dim style As C1.Win.C1FlexGrid.CellStyle = Nothing
            style = .Styles.Add("blue")
            style.BackColor = Color.Blue
            style.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, style)
            H(0) = "Product Name"
            H(1) = "Pcs"
            H(2) = "MRP"
            H(3) = "Rate"
            H(4) = "Amount"

            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = H(0)
            .Item(.Rows.Count - 1, 2) = H(1)
            .Item(.Rows.Count - 1, 3) = H(2)
            .Item(.Rows.Count - 1, 4) = H(3)
            .Item(.Rows.Count - 1, 5) = H(4)

            style1 = Nothing
            style1 = .Styles.Add("Yellow")
            style1.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, style1)
            .SetCellStyle(.Rows.Count - 1, 2, style1)
            .SetCellStyle(.Rows.Count - 1, 3, style1)
            .SetCellStyle(.Rows.Count - 1, 4, style1)
            .SetCellStyle(.Rows.Count - 1, 5, style1)

            ' The query text reuses LabelGalveza. Product names come from MAINDB's SubProduct by
            ' subcode, taking the first match. Only rows with flag D and a nonzero subcode are
            ' listed, in Rno order.
            LabelGalveza = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from Dpurchase S where refno=" & Val(ReportNo) & " and RecIssNo=" & Val(ReportType) & " and yearcontrol='" & Replace(Trim(YearCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BDate.ToString("dd/MMM/yyyy") & "' and flag in('D') and isnull(subcode,0)<>0 order by Rno"
            Dim cmd1 As New SqlCommand(LabelGalveza, TranCon)
            ' Closing TranCon if it is in any state other than Closed, then opening it, leaves it
            ' Open for the commands below whatever state it was in.
            If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
            cmd1.Connection.Open()
            cmd1.ExecuteNonQuery()
            rs = cmd1.ExecuteReader
            FileOpen1 = 9
            Do While rs.Read
                totitems = totitems + 1
                FileOpen1 = FileOpen1 + 1
                LabelGalveza = IIf(rs("PName") & "" = "", "", rs("PName"))
                H(0) = LabelGalveza
                'Pcs
                LabelGalveza = IIf(rs("Pieces") & "" = "", "", rs("Pieces"))
                VRate = 0
                If Val(LabelGalveza) = 0 Then
                    LabelGalveza = ""
                Else

                    LabelGalveza = Format(Val(LabelGalveza), "0")
                    VRate = Val(LabelGalveza)
                    SubTotPcs = Val(SubTotPcs) + Val(LabelGalveza)
                End If
                H(1) = LabelGalveza
                'MRP
                LabelGalveza = IIf(rs("MRP") & "" = "", "", rs("MRP"))
                ' MRP is shown to two decimals. SubTot adds pieces times MRP only when the row had
                ' pieces, so 4 pieces at 25.50 add 102.00.
                If Val(LabelGalveza) = 0 Then
                    LabelGalveza = ""
                Else
                    LabelGalveza = Format(Val(LabelGalveza), "0.00")
                    If Val(VRate) > 0 Then
                        SubTot = Val(SubTot) + (Val(VRate) * Val(LabelGalveza))
                    End If
                End If

                H(2) = LabelGalveza
                'P.Rate
                LabelGalveza = IIf(rs("Rate") & "" = "", "", rs("Rate"))
                If Val(LabelGalveza) = 0 Then
                    LabelGalveza = ""
                Else
                    LabelGalveza = Format(Val(LabelGalveza), "0.00")

                End If

                H(3) = LabelGalveza


                ' The amount is rounded to two decimals before it is summed. Positive amounts go
                ' into TotAmt, and the size of a negative one goes into SubTotAmt. For rows of 500
                ' and -120, TotAmt is 500, SubTotAmt is 120 and the printed total is 380.00.
                LabelGalveza = IIf(rs("TotalAmt") & "" = "", "", rs("TotalAmt"))
                If Val(LabelGalveza) = 0 Then
                    LabelGalveza = ""
                Else
                    LabelGalveza = Format(Val(LabelGalveza), "0.00")
                    'Amt.
                    If Val(LabelGalveza) > 0 Then
                        TotAmt = Val(TotAmt) + Val(LabelGalveza)
                    Else
                        SubTotAmt = Val(SubTotAmt) + Val(Val(LabelGalveza) * -1)
                    End If
                End If

                H(4) = LabelGalveza
                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = H(0)
                .Item(.Rows.Count - 1, 2) = H(1)
                .Item(.Rows.Count - 1, 3) = H(2)
                .Item(.Rows.Count - 1, 4) = H(3)
                .Item(.Rows.Count - 1, 5) = H(4)



            Loop
            rs.Close()
            FileOpen1 = FileOpen1 + 1
            ' The totals row puts "Tot.Items: n" in column 1, total pieces in column 2 and the net
            ' amount TotAmt minus SubTotAmt in column 5.
            H(0) = "Tot.Items: "
            H(1) = totitems
            H(2) = "       Tot.Pcs. "
            H(3) = Val(SubTotPcs)
            H(4) = " Total:"
            H(5) = Format(TotAmt - SubTotAmt, "0.00")

            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = H(0) & H(1)
            .Item(.Rows.Count - 1, 2) = H(3)
            .Item(.Rows.Count - 1, 5) = H(5)

            style1 = Nothing
            style1 = .Styles.Add("Yellow")
            style1.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, style1)
            .SetCellStyle(.Rows.Count - 1, 2, style1)
            .SetCellStyle(.Rows.Count - 1, 3, style1)
            .SetCellStyle(.Rows.Count - 1, 4, style1)
            .SetCellStyle(.Rows.Count - 1, 5, style1)

            ' This leaves a blank spacer row between the totals and the customer block.
            .Rows.Count = .Rows.Count + 1
            ' The customer is found through the first DPurchase row in TRANDB with flag D that
            ' meets the same filters, and only the first customer row returned is read. Each
            ' address field with text gets its own row in column 1, and blank fields add no row.
            rs = SKDATA("Select * from customer where CusCode=(Select top 1 CusCode from " & TRANDB & ".Dbo.DPurchase S where refno=" & Val(ReportNo) & " and RecIssNo=" & Val(ReportType) & " and yearcontrol='" & Replace(Trim(YearCode), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & BDate.ToString("dd/MMM/yyyy") & "' and flag='D') ", MainCon)
            If rs.Read Then
                LabelGalveza = rs("cuscode") & ""
                If Trim(LabelGalveza) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = " " & LabelGalveza
                End If
                LabelGalveza = rs("cusname") & ""
                If Trim(LabelGalveza) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = LabelGalveza
                    Dim style2 As C1.Win.C1FlexGrid.CellStyle = Nothing
                    ' Only the customer name row is styled, with a green background and yellow
                    ' text.
                    style2 = .Styles.Add("Green")
                    style2.BackColor = Color.Green
                    style2.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, style2)
                End If
                ' The door number and first address line are joined with a space. Trim makes the
                ' row skip when both are blank.
                LabelGalveza = rs("doorno") & " " & rs("add1") & ""
                If Trim(LabelGalveza) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = LabelGalveza
                End If
                LabelGalveza = rs("add2") & ""
                If Trim(LabelGalveza) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = LabelGalveza
                End If
                LabelGalveza = rs("add3") & ""
                If Trim(LabelGalveza) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = LabelGalveza
                End If
                LabelGalveza = rs("area") & ""
                If Trim(LabelGalveza) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = LabelGalveza
                End If
                ' City and pincode are joined with no separator.
                LabelGalveza = rs("city") & "" & rs("pincode") & ""
                If Trim(LabelGalveza) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = LabelGalveza
                End If
                LabelGalveza = rs("phone") & " " & rs("cell") & ""
                If Trim(LabelGalveza) <> "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = LabelGalveza
                End If
            End If
            rs.Close()
        End With
    End Sub

    Private Sub C1FlexGrid2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A click always moves the current column to 0, the hidden zero-width column.
        C1FlexGrid2.Col = 0
    End Sub

    Private Sub C1FlexGrid2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Escape hides the bill grid and returns the keyboard to Msf.
        If e.KeyCode = Keys.Escape Then
            C1FlexGrid2.Visible = False
            Msf.Focus()
        End If

    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        ' Moving to another row or column in Msf runs the same handling as a click, passing
        ' SKClick as the event arguments.
        Msf_Click(Msf, SKClick)
    End Sub
End Class
