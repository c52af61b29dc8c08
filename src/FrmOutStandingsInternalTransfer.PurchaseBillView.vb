' Builds a read-only bill view in C1FlexGrid2 from a header text file and the purchase tables.
' ViewShow reads five header values from SupSalPrint.txt, uses them to select the matching
' purchase rows, and fills the grid in order: the date, the credit/cash label, column headings,
' one row per item, a totals row and the customer's details. Pressing Escape on the grid hides it
' and returns focus to Msf. A row or column change in Msf is forwarded to Msf_Click with
' conset.SKClick as its event arguments.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Dim Rate As Double
    Dim SubCode As Integer

    ''' <summary>
    ''' Fills the grid from scratch on each call, so no rows or styles from an earlier bill remain.
    ''' Every query filters on the same RefNo, RecIssNo, YearControl and rdate read from the file,
    ''' and leaves out rows whose de is 'Y'.
    ''' </summary>
    Private Sub ViewShow()


        Dim RecIssNo As Double, RefNo As Double
        Dim rdate As Date

        Dim TCNo As String
        Dim Odr As Double = 0
        Dim Bc() As String
        ReDim Bc(5)

        Dim Descr As String = ""

        Dim TotPcs As Double = 0
        Dim TotAmt As Double = 0
        Dim PcsCost As Double = 0
        Dim TotCreditAmt As Double = 0
        Dim TotDebitAmt As Double = 0


        ' Each of the first five lines is read as text after its first colon, so "RefNo:125" gives
        ' 125. A line with no colon gives InStr 0, and Mid then starts at 1 and takes the whole
        ' line. Lines after the fifth are read but ignored.
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1)) 'Open the file for reading
        Dim I As Integer = 0

        Dim YearControl As String = ""
        Dim Dt As Date

        Do While Not EOF(1)   ' Loop until end of file.
            ' Read one line from the file and save its value to a variable.
            I = I + 1
            conset.ap = LineInput(1)
            If (I = 1) Then
                RefNo = CDbl(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
            ElseIf (I = 2) Then
                RecIssNo = CDbl(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
            ElseIf (I = 3) Then
                TCNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf (I = 4) Then
                YearControl = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf (I = 5) Then
                ' Formatting the parsed date as dd/MMM/yyyy and parsing it back drops any time
                ' part, so rdate matches on the date alone.
                Dt = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                rdate = CDate(Dt.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)

        ' The grid is emptied and rebuilt with six columns. Column 0 has zero width and stays
        ' hidden, and columns 1 to 5 total 550 of the 575 width.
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

            ' The first row holds only the bill date, with columns 1 to 5 shaded yellow.
            .Item(.Rows.Count - 1, 1) = Format(rdate, "dd/MMM/yyyy")
            Dim objStyle As C1.Win.C1FlexGrid.CellStyle
            objStyle = Nothing
            objStyle = .Styles.Add("Yellow")
            objStyle.BackColor = Color.Yellow

            .SetCellStyle(.Rows.Count - 1, 1, objStyle)
            .SetCellStyle(.Rows.Count - 1, 2, objStyle)
            .SetCellStyle(.Rows.Count - 1, 3, objStyle)
            .SetCellStyle(.Rows.Count - 1, 4, objStyle)
            .SetCellStyle(.Rows.Count - 1, 5, objStyle)

            Dim rs As SqlDataReader
            ' If any matching row has BillType 'CR', the bill is labelled CREDIT BILL, otherwise
            ' CASH BILL. Single quotes in the year control are doubled so the SQL literal stays
            ' intact.
            rs = conset.SKDATA("Select * from Dpurchase S where refno=" & Val(RefNo) & _
                " and RecIssNo=" & Val(RecIssNo) & " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and isnull(BillType,'')='CR'", conset.TranCon)
            If (rs.Read = True) Then
                Descr = "CREDIT BILL"
            Else
                rs.Close()
                Descr = "CASH BILL"
            End If


            .Rows.Count = .Rows.Count + 1

            .Item(.Rows.Count - 1, 1) = Descr


            Dim objStyle1 As C1.Win.C1FlexGrid.CellStyle
            objStyle1 = Nothing
            objStyle1 = .Styles.Add("blue")
            objStyle1.BackColor = Color.Blue
            objStyle1.ForeColor = Color.White
            ' Only column 1 of the label row is coloured blue with white text.
            .SetCellStyle(.Rows.Count - 1, 1, objStyle1)

            ' Bc holds the texts for one grid row at a time. Index 5 is used only by the totals
            ' row.
            Bc(0) = "Product Name"
            Bc(1) = "Pcs"
            Bc(2) = "MRP"
            Bc(3) = "Rate"
            Bc(4) = "Amount"

            .Rows.Count = .Rows.Count + 1

            .Item(.Rows.Count - 1, 1) = Bc(0)
            .Item(.Rows.Count - 1, 2) = Bc(1)
            .Item(.Rows.Count - 1, 3) = Bc(2)
            .Item(.Rows.Count - 1, 4) = Bc(3)
            .Item(.Rows.Count - 1, 5) = Bc(4)


            objStyle = Nothing
            objStyle = .Styles.Add("Yellow")
            objStyle.BackColor = Color.Yellow

            .SetCellStyle(.Rows.Count - 1, 1, objStyle)
            .SetCellStyle(.Rows.Count - 1, 2, objStyle)
            .SetCellStyle(.Rows.Count - 1, 3, objStyle)
            .SetCellStyle(.Rows.Count - 1, 4, objStyle)
            .SetCellStyle(.Rows.Count - 1, 5, objStyle)


            ' The product name comes from SubProduct in the MAINDB database by subcode. Only flag
            ' 'D' rows with a nonzero subcode are listed, ordered by Rno, and the year control
            ' goes in as a parameter.
            Descr = "select (Select Top 1 SubProname from " & conset.MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName," &
                    "* from Dpurchase S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) &
                    " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and flag in('D') and isnull(subcode,0)<>0 order by Rno"
            Dim cmd As SqlCommand = New SqlCommand(Descr, conset.TranCon)
            cmd.Parameters.AddWithValue("@YearControl", Trim(YearControl))
            ' SqlConnection.Open throws on a connection that is already open, so the connection is
            ' closed first.
            If cmd.Connection.State <> ConnectionState.Closed Then cmd.Connection.Close()
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            rs = cmd.ExecuteReader

            I = 9
            Do While rs.Read
                ' Odr counts the item rows for the totals row.
                Odr = Odr + 1
                I = I + 1

                Descr = IIf(rs("PName") & "" = "", "", rs("PName"))
                Bc(0) = Descr
                Descr = IIf(rs("Pieces") & "" = "", "", rs("Pieces"))
                PcsCost = 0
                ' Empty or zero pieces display as blank. Otherwise the value is rounded to a whole
                ' number, so 2.6 shows as 3, and that rounded figure feeds PcsCost and TotPcs.
                If Val(Descr) = 0 Then
                    Descr = ""
                Else
                    Descr = Format(Val(Descr), "0")
                    PcsCost = Val(Descr)
                    TotPcs = Val(TotPcs) + Val(Descr)
                End If
                Bc(1) = Descr

                Descr = IIf(rs("MRP") & "" = "", "", rs("MRP"))
                If Val(Descr) = 0 Then
                    Descr = ""
                Else
                    Descr = Format(Val(Descr), "0.00")
                    ' TotAmt adds pieces times MRP only when pieces are positive, so 3 pieces at
                    ' 12.50 add 37.50.
                    If (Val(PcsCost) > 0) Then
                        TotAmt = Val(TotAmt) + (Val(PcsCost) * Val(Descr))
                    End If
                End If
                Bc(2) = Descr


                Descr = IIf(rs("Rate") & "" = "", "", rs("Rate"))
                If Val(Descr) = 0 Then
                    Descr = ""
                Else
                    Descr = Format(Val(Descr), "0.00")
                End If
                Bc(3) = Descr

                Descr = IIf(rs("TotalAmt") & "" = "", "", rs("TotalAmt"))
                ' Amounts are rounded to two decimals before summing. Positive amounts go to the
                ' credit total and negative ones to the debit total as positive numbers, so 100.00
                ' and -20.00 give a net of 80.00.
                If Val(Descr) = 0 Then
                    Descr = ""
                Else
                    Descr = Format(Val(Descr), "0.00")
                    If Val(Descr) > 0 Then
                        TotCreditAmt = Val(TotCreditAmt) + Val(Descr)
                    Else
                        TotDebitAmt = Val(TotDebitAmt) + Val(Val(Descr) * -1)
                    End If
                End If

                Bc(4) = Descr

                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = Bc(0)
                .Item(.Rows.Count - 1, 2) = Bc(1)
                .Item(.Rows.Count - 1, 3) = Bc(2)
                .Item(.Rows.Count - 1, 4) = Bc(3)
                .Item(.Rows.Count - 1, 5) = Bc(4)
            Loop

            I = I + 1
            Bc(0) = "Tot.Items: "
            Bc(1) = Odr
            Bc(2) = "       Tot.Pcs. "
            Bc(3) = Val(TotPcs)
            Bc(4) = " Total:"
            Bc(5) = Format(TotCreditAmt - TotDebitAmt, "0.00")

            ' The totals row shows the item count in column 1, total pieces in column 2 and the
            ' net of credit minus debit in column 5, shaded yellow.
            .Rows.Count = .Rows.Count + 1

            .Item(.Rows.Count - 1, 1) = Bc(0) & Bc(1)
            .Item(.Rows.Count - 1, 2) = Bc(3)
            .Item(.Rows.Count - 1, 5) = Bc(5)


            objStyle = Nothing
            objStyle = .Styles.Add("Yellow")
            objStyle.BackColor = Color.Yellow

            .SetCellStyle(.Rows.Count - 1, 1, objStyle)
            .SetCellStyle(.Rows.Count - 1, 2, objStyle)
            .SetCellStyle(.Rows.Count - 1, 3, objStyle)
            .SetCellStyle(.Rows.Count - 1, 4, objStyle)
            .SetCellStyle(.Rows.Count - 1, 5, objStyle)

            ' An empty row separates the totals from the customer block. The customer is found in
            ' the main database by the CusCode of the first matching 'D' row in the TRANDB
            ' purchase table.
            .Rows.Count = .Rows.Count + 1
            Descr = "Select * from customer where CusCode=(Select top 1 CusCode from " &
                conset.TRANDB & ".Dbo.DPurchase S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(RecIssNo) &
                " and yearcontrol='" & Replace(Trim(YearControl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & rdate.ToString("dd/MMM/yyyy") & "' and flag='D') "
            rs = conset.SKDATA(Descr, conset.MainCon)
            If rs.Read = True Then
                ' Each customer field that is not blank after trimming gets its own row in column
                ' 1. Null fields become empty strings through the & "" concatenation.
                Descr = rs!cuscode & ""
                If Not Trim(Descr) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = " " & Descr
                End If

                Descr = rs!cusname & ""
                If Not Trim(Descr) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Descr

                    objStyle = Nothing
                    ' Only the customer name row is shown in yellow on green.
                    objStyle = .Styles.Add("Green")
                    objStyle.BackColor = Color.Green
                    objStyle.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, objStyle)
                End If
                ' Door number and first address line are joined with a space. Trimming ensures a
                ' row is not added for that space alone.
                Descr = rs!doorno & " " & rs!add1 & ""
                If Not Trim(Descr) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Descr
                End If
                Descr = rs!add2 & ""
                If Not Trim(Descr) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Descr
                End If
                Descr = rs!add3 & ""
                If Not Trim(Descr) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Descr
                End If
                Descr = rs!area & ""
                If Not Trim(Descr) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Descr
                End If
                ' City and pincode are joined with no separator.
                Descr = rs!city & "" & rs!pincode & ""
                If Not Trim(Descr) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Descr
                End If
                Descr = rs!phone & " " & rs!cell & ""
                If Not Trim(Descr) = "" Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Descr
                End If
            End If
            ' If no customer row is found, nothing is added after the empty separator row.
            rs.Close()
        End With
    End Sub

    Private Sub C1FlexGrid2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clicking moves the grid's current column back to the hidden column 0.
        C1FlexGrid2.Col = 0
    End Sub

    Private Sub C1FlexGrid2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid2.KeyDown
        ' Escape closes the bill view and puts focus back on Msf.
        If e.KeyCode = Keys.Escape Then
            C1FlexGrid2.Visible = False
            Msf.Focus()
        End If
    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        ' A row or column change in Msf is handled the same way as a click on it.
        Msf_Click(Msf, conset.SKClick)
    End Sub
End Class
