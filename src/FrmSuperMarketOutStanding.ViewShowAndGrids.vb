' Shows one bill in the C1FlexGrid2 side grid, using details read from a text file, and lets the
' user close that grid with Escape. ViewShow reads the bill number, issue number, year control and
' date from the first five lines of SupSalPrint.txt in SKCurDir. It then rebuilds the grid from
' the top down: a date band, a cash or credit label, column headings, one row per detail line, a
' totals row and the customer's address block. The bill type and item queries run on TranCon, and
' the customer lookup runs on MainCon across TRANDB. When the Msf cell changes, the work is passed
' on to Msf_Click.
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Private Sub ViewShow()
        Dim main, filename, curyear As String
        Dim i As Integer
        Dim str, Bcusname As String
        Dim rs As SqlClient.SqlDataReader
        Dim pcs As Double
        Dim billissue, billno As Double
        Dim Dt2, Dt3 As DateTime
        Dim strarr(5) As String
        Dim totvalue As Double
        totvalue = 0
        Dim totpcs As Double
        totpcs = 0
        Dim itmcnt As Double
        Dim yearcontrol As String

        Dim tot, totcst As Double
        itmcnt = 0
        tot = 0
        pcs = 0
        totvalue = 0
        totpcs = 0
        itmcnt = 0
        tot = 0
        totcst = 0
        FileOpen(1, ("" & SKCurDir & "\SupSalPrint.txt"), OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim v As Integer

        v = 0
        yearcontrol = ""
        While Not EOF(1)
            v = v + 1

            ap = LineInput(1)
            If v = 1 Then
                ' CDbl throws if the text after the colon is not numeric, and the grid is then
                ' left as it was.
                billno = CDbl(Mid(ap, InStr(1, ap, ":") + 1))

            ElseIf v = 2 Then
                billissue = CDbl(Mid(ap, InStr(1, ap, ":") + 1))

            ElseIf v = 3 Then
                filename = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf v = 4 Then
                yearcontrol = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf v = 5 Then
                Dt3 = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' Formatting Dt3 as a date-only string and parsing it back removes the time of
                ' day. This lets the rdate filters below match the whole day.
                Dt2 = CDate(Dt3.ToString("dd/MMM/yyyy"))

            End If

        End While
        FileClose(1)
        ' Clearing and then setting six columns resets the grid for each call. Column 0 has zero
        ' width, so all visible content goes in columns 1 to 5.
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
            .Item(.Rows.Count - 1, 1) = Format(Dt2, "dd/MMM/yyyy")
            Dim style As C1.Win.C1FlexGrid.CellStyle = Nothing
            style = .Styles.Add("Yellow")
            style.BackColor = Color.Yellow

            .SetCellStyle(.Rows.Count - 1, 1, style)
            .SetCellStyle(.Rows.Count - 1, 2, style)
            .SetCellStyle(.Rows.Count - 1, 3, style)
            .SetCellStyle(.Rows.Count - 1, 4, style)
            .SetCellStyle(.Rows.Count - 1, 5, style)

            ' The bill is labelled credit if at least one matching, undeleted row for that date
            ' has BillType 'CR'. Otherwise it is labelled cash. Quotes in yearcontrol are doubled
            ' before they are put into the SQL.
            rs = SKDATA("Select * from Dpurchase S where refno=" & Val(billno) & " and RecIssNo=" & Val(billissue) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & (Dt2.ToString("dd/MMM/yyyy")) & "' and isnull(BillType,'')='CR'", TranCon)
            If rs.Read Then
                main = "CREDIT BILL"
                rs.Close()
            Else
                rs.Close()
                main = "CASH BILL"
            End If
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = main
            style = Nothing
            style = .Styles.Add("blue")

            style.BackColor = Color.Blue
            style.ForeColor = Color.White
            .SetCellStyle(.Rows.Count - 1, 1, style)

            strarr(0) = "Product Name" : strarr(1) = "Pcs" : strarr(2) = "MRP" : strarr(3) = "Rate" : strarr(4) = "Amount"
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = strarr(0) : .Item(.Rows.Count - 1, 2) = strarr(1) : .Item(.Rows.Count - 1, 3) = strarr(2) : .Item(.Rows.Count - 1, 4) = strarr(3) : .Item(.Rows.Count - 1, 5) = strarr(4)

            style = Nothing
            style = .Styles.Add("Yellow")
            style.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, style)
            .SetCellStyle(.Rows.Count - 1, 2, style)
            .SetCellStyle(.Rows.Count - 1, 3, style)
            .SetCellStyle(.Rows.Count - 1, 4, style)
            .SetCellStyle(.Rows.Count - 1, 5, style)
            ' The query picks detail rows (flag D) that have a non-zero subcode, in Rno order.
            ' Each row's product name is the first SubProname found for its subcode in MAINDB.
            str = "select (Select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where subcode=S.SubCode) PName,* from Dpurchase S where refno=" & Val(billno) & " and RecIssNo=" & Val(billissue) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & (Dt2.ToString("dd/MMM/yyyy")) & "' and flag in('D') and isnull(subcode,0)<>0 order by Rno"
            Dim cmd1 As New SqlClient.SqlCommand(str, TranCon)
            ' Any open state on TranCon is closed first so that Open does not throw on a
            ' connection that is already open.
            If cmd1.Connection.State <> ConnectionState.Closed Then cmd1.Connection.Close()
            cmd1.Connection.Open()
            cmd1.ExecuteNonQuery()
            rs = cmd1.ExecuteReader
            i = 9
            While (rs.Read)
                itmcnt = itmcnt + 1
                i = i + 1
                ' Concatenating with "" turns a DBNull field into an empty string, so a missing
                ' value shows as a blank cell.
                str = IIf((rs("PName") & "") = "", "", rs("PName"))
                strarr(0) = str
                str = IIf((rs("Pieces") & "") = "", "", rs("Pieces"))
                pcs = 0
                ' A zero or blank piece count is shown blank and is not counted. Otherwise it is
                ' rounded to a whole number before it is shown and added to totpcs; for example,
                ' 2.6 is shown as "3" and adds 3.
                If Val(str) = 0 Then

                    str = ""
                Else
                    str = Format(Val(str), "0")
                    pcs = Val(str)
                    totpcs = Val(totpcs) + Val(str)
                End If
                strarr(1) = str
                str = IIf((rs("MRP") & "") = "", "", rs("MRP"))
                If Val(str) = 0 Then
                    str = ""
                Else
                    str = Format(Val(str), "0.00")
                    ' totvalue grows by pieces times MRP only when both are non-zero. For example,
                    ' 3 pieces at MRP 12.50 adds 37.50.
                    If Val(pcs) > 0 Then
                        totvalue = Val(totvalue) + Val(pcs) * Val(str)

                    End If

                End If
                strarr(2) = str
                str = IIf((rs("Rate") & "") = "", "", rs("Rate"))
                If Val(str) = 0 Then
                    str = ""
                Else
                    str = Format(Val(str), "0.00")
                End If
                strarr(3) = str
                str = IIf((rs("TotalAmt") & "") = "", "", rs("TotalAmt"))
                If Val(str) = 0 Then
                    str = ""
                Else
                    str = Format(Val(str), "0.00")
                    ' Positive amounts add to tot, and the size of negative amounts adds to
                    ' totcst, so tot - totcst is the net sum. For example, lines of 100.00 and
                    ' -20.00 give tot 100, totcst 20 and a total of "80.00".
                    If Val(str) > 0 Then
                        tot = Val(tot) + Val(str)
                    Else
                        totcst = Val(totcst) + Val(Val(str) * -1)
                    End If

                End If
                strarr(4) = str

                .Rows.Count = .Rows.Count + 1
                .Item(.Rows.Count - 1, 1) = strarr(0) : .Item(.Rows.Count - 1, 2) = strarr(1) : .Item(.Rows.Count - 1, 3) = strarr(2) : .Item(.Rows.Count - 1, 4) = strarr(3) : .Item(.Rows.Count - 1, 5) = strarr(4)
            End While
            rs.Close()
            i = i + 1
            ' The totals row joins the label and item count in column 1, puts total pieces in
            ' column 2 and puts the net total, to two decimals, in column 5.
            strarr(0) = "Tot.Items: " : strarr(1) = itmcnt : strarr(2) = "       Tot.Pcs. " : strarr(3) = Val(totpcs) : strarr(4) = " Total:" : strarr(5) = Format((tot - totcst), "0.00")
            .Rows.Count = .Rows.Count + 1
            .Item(.Rows.Count - 1, 1) = strarr(0) + strarr(1) : .Item(.Rows.Count - 1, 2) = strarr(3) : .Item(.Rows.Count - 1, 5) = strarr(5)

            style = Nothing
            style = .Styles.Add("Yellow")
            style.BackColor = Color.Yellow
            .SetCellStyle(.Rows.Count - 1, 1, style)
            .SetCellStyle(.Rows.Count - 1, 2, style)
            .SetCellStyle(.Rows.Count - 1, 3, style)
            .SetCellStyle(.Rows.Count - 1, 4, style)
            .SetCellStyle(.Rows.Count - 1, 5, style)
            ' This leaves one blank row between the totals and the customer block.
            .Rows.Count = .Rows.Count + 1
            ' The customer is found through the CusCode of the first matching detail row. If no
            ' customer record is found, no address lines are added.
            rs = SKDATA("Select * from customer where CusCode=(Select top 1 CusCode from " & TRANDB & ".Dbo.DPurchase S where refno=" & Val(billno) & " and RecIssNo=" & Val(billissue) & " and yearcontrol='" & Replace(Trim(yearcontrol), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & (Dt2.ToString("dd/MMM/yyyy")) & "' and flag='D') ", MainCon)
            If rs.Read Then
                curyear = rs!cuscode & ""
                Bcusname = rs!cusname & ""
                ' Each address part is added as its own row only when it is not blank after
                ' trimming. The code comes first, then the name in yellow on green, and then the
                ' address, area, city and phone rows.
                If Trim(curyear) = "" Then
                Else
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = " " & curyear
                End If
                If Trim(Bcusname) = "" Then
                Else
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = Bcusname
                    style = Nothing
                    style = .Styles.Add("Green")
                    style.BackColor = Color.Green
                    style.ForeColor = Color.Yellow
                    .SetCellStyle(.Rows.Count - 1, 1, style)
                End If
                ' The door number and the first address line share one row, separated by a space.
                curyear = rs!doorno & " " & rs!add1 & ""
                If Trim(curyear) = "" Then
                Else
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = curyear
                End If
                curyear = rs!add2 & ""
                If Trim(curyear) = "" Then
                Else
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = curyear
                End If
                curyear = rs!add3 & ""
                If Trim(curyear) = "" Then
                Else
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = curyear
                End If
                curyear = rs!area & ""
                If Trim(curyear) = "" Then
                Else
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = curyear
                End If
                ' City and pincode are joined with no separator.
                curyear = rs!city & "" & rs!pincode & ""
                If Trim(curyear) = "" Then
                Else
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = curyear
                End If

                ' Phone and cell share the last row. If both are empty, the lone space trims to
                ' blank and no row is added.
                curyear = rs!phone & " " & rs!cell & ""
                If Trim(curyear) = "" Then
                Else
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 1) = curyear
                End If
            End If
            rs.Close()
        End With
    End Sub

    Private Sub C1FlexGrid2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any click moves the current column back to the hidden column 0.
        C1FlexGrid2.Col = 0
    End Sub

    Private Sub C1FlexGrid2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Escape hides the side grid and returns focus to the main Msf grid.
        If e.KeyCode = Keys.Escape Then
            C1FlexGrid2.Visible = False
            Me.Msf.Focus()
        End If
    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        ' Moving to another cell in Msf runs the same code as a click, passing SKClick as the
        ' event arguments.
        Msf_Click(Msf, SKClick)
    End Sub

End Class
