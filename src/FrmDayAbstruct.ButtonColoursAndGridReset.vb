' Builds the form's day abstract in the Msf grid and paints its buttons. NewView turns the
' checkboxes into one SQL union and reads each row into the five grid columns. It then adds a
' COLLECTION TOTAL row and applies the screen layout through ReSetMsfReport(0). Branch values
' gathered by CheckedIn and the two dates travel as command parameters. ButtonColors paints the
' View and Exit buttons through DrawcolorButton with pattern 0.
Imports System.Data.SqlClient
Partial Public Class FrmDayAbstruct
    Inherits System.Windows.Forms.Form

    Private Sub ButtonColors()
        Call DrawcolorButton(CmdView, 0)
        Call DrawcolorButton(CmdExit, 0)
    End Sub

    ''' <summary>
    ''' Paints a vertical gradient as the button background: pattern 1 white to blue with white
    ''' text, any other white to light blue with blue text.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Integer)
        ' A zero-size Bitmap throws, so a button with no size yet is left unpainted.
        If Str.Width <= 0 Or Str.Height <= 0 Then Exit Sub
        Dim BmpStr As New Bitmap(Str.Width, Str.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim g As Graphics = Graphics.FromImage(BmpStr)
        Dim Top As Color = Color.FromArgb(255, 255, 255)
        Dim Bottom As Color = IIf(Pattern = 1, Color.FromArgb(0, 0, 255), Color.FromArgb(0, 155, 255))
        Str.ForeColor = IIf(Pattern = 1, Color.White, Color.Blue)
        Dim BkBrush As New System.Drawing.Drawing2D.LinearGradientBrush(Str.DisplayRectangle, Top, Bottom, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        g.FillRectangle(BkBrush, Str.DisplayRectangle)
        Str.BackgroundImage = BmpStr
        ' Clearing Image keeps a foreground picture from covering the painted gradient.
        Str.Image = Nothing
    End Sub

    ''' <summary>
    ''' Print layout (1): the particulars column widened and the branch column hidden; screen
    ''' layout (0): widths shared out over the grid.
    ''' </summary>
    Private Sub ReSetMsfReport(ByVal formats As Integer)
        With Msf
            If .Cols.Count < 5 Then Exit Sub
            If formats = 1 Then
                ' Column 0 holds a real branch name only when ChkCollectionBranch is checked, so
                ' both layouts show it only then.
                .Cols(0).Visible = ChkCollectionBranch.Checked
                .Cols(1).Width = 425
                .Cols(2).Width = 150
                .Cols(3).Width = 150
                .Cols(4).Width = 150
            Else
                .Cols(0).Visible = ChkCollectionBranch.Checked
                ' Widths are fractions of the grid: 0.15 + 0.4 + 3 × 0.14 = 0.97 of it, so a
                ' 1000-wide grid gets 150, 400, 140, 140 and 140.
                .Cols(0).Width = 0.15 * .Width
                .Cols(1).Width = 0.4 * .Width
                .Cols(2).Width = 0.14 * .Width
                .Cols(3).Width = 0.14 * .Width
                .Cols(4).Width = 0.14 * .Width
            End If
        End With
    End Sub

    ''' <summary>
    ''' The day abstract of the dates for the checked branches (none checked: all): the sales
    ''' bills by bill type (left out with ChkCollectionOnly), then the collection by mode (Flag),
    ''' receipts (RecIss I) and payments (RecIss R), broken up by bill type with
    ''' ChkChitCreditCardBreakUp, per branch with ChkCollectionBranch; then the totals and the net.
    ''' </summary>
    Private Sub NewView()
        ' A zero or non-numeric user code stops the report before any query runs.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then MsgBox("Invalid Login Kindly Re_Login") : Exit Sub
        Dim Values As New List(Of Object)
        ' Both halves of the union share this filter, so sales and collection rows cover the same
        ' dates and branches.
        Dim Where As String = " where isnull(D.de,'')<>'Y' and D.RDate between @Fr and @To" & CheckedIn(Values, "Branch", CboBranch, " and D.Branch in(", ")")
        ' Without the branch break-up a constant '' keeps the column, so both selects line up and
        ' the ordering still works.
        Dim BranchCol As String = IIf(ChkCollectionBranch.Checked, "(select top 1 Branch from " & MAINDB & ".Dbo.Branch with (nolock) where BranchCode=D.Branch)", "''")
        Dim Sql As New System.Text.StringBuilder
        If Not ChkCollectionOnly.Checked Then
            ' Part 1 marks sales rows, so the ordering puts them first and the read loop leaves
            ' them out of the totals.
            Sql.Append("select 1 Part," & BranchCol & " BranchName,'SALES ' + isnull(D.BillType,'') Particulars,")
            Sql.Append("sum(case when D.RecIss='I' then D.Total else 0 end) Receipt,sum(case when D.RecIss='R' then D.Total else 0 end) Payment")
            ' The trailing union all joins this select to the collection select that always
            ' follows.
            Sql.Append(" from Sales D" & Where & " group by " & IIf(ChkCollectionBranch.Checked, "D.Branch,", "") & "D.BillType union all ")
        End If
        ' The mode name comes from the main database's Flag table, falling back to the raw flag.
        Dim FlagName As String = "isnull((select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag),isnull(D.Flag,''))"
        Sql.Append("select 2 Part," & BranchCol & " BranchName," & FlagName & IIf(ChkChitCreditCardBreakUp.Checked, " + ' ' + isnull(D.BillType,'')", "") & " Particulars,")
        Sql.Append("sum(case when D.RecIss='I' then D.Amount else 0 end) Receipt,sum(case when D.RecIss='R' then D.Amount else 0 end) Payment")
        Sql.Append(" from Collection D" & Where & " group by " & IIf(ChkCollectionBranch.Checked, "D.Branch,", "") & "D.Flag" & IIf(ChkChitCreditCardBreakUp.Checked, ",D.BillType", ""))
        ' The ordering applies to the whole union, not just the collection half.
        Sql.Append(" order by Part,BranchName,Particulars")

        Dim Con As New SqlConnection(TranStr)
        Dim TotRec As Double = 0, TotPay As Double = 0
        With Msf
            ' Back to the header row alone, so each view replaces the last one.
            .Rows.Count = 1
            .Cols.Count = 5
            .Item(0, 0) = "Branch" : .Item(0, 1) = "Particulars" : .Item(0, 2) = "Receipt" : .Item(0, 3) = "Payment" : .Item(0, 4) = "Balance"
            Try
                Con.Open()
                Dim Cmd As SqlCommand = SKParams(New SqlCommand(Sql.ToString, Con), Values.ToArray())
                Cmd.Parameters.AddWithValue("@Fr", DtpFrDate.Value.Date)
                Cmd.Parameters.AddWithValue("@To", DtpToDate.Value.Date)
                Dim Rd As SqlDataReader = Cmd.ExecuteReader()
                While Rd.Read
                    .Rows.Count += 1
                    Dim r As Integer = .Rows.Count - 1
                    .Item(r, 0) = Trim(Rd("BranchName") & "")
                    .Item(r, 1) = Trim(Rd("Particulars") & "")
                    .Item(r, 2) = Format(Val(Rd("Receipt") & ""), "0.00")
                    .Item(r, 3) = Format(Val(Rd("Payment") & ""), "0.00")
                    .Item(r, 4) = Format(Val(Rd("Receipt") & "") - Val(Rd("Payment") & ""), "0.00")
                    ' Only collection rows are totalled: receipts of 5000 and 1200 with a 300
                    ' payment give 6200, 300 and 5900.
                    If Val(Rd("Part") & "") = 2 Then TotRec += Val(Rd("Receipt") & "") : TotPay += Val(Rd("Payment") & "")
                End While
                Rd.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
                ' On an error the grid keeps the rows read so far, with no total and no layout;
                ' Finally still closes the connection.
                Exit Sub
            Finally
                Con.Close()
            End Try
            ' The total row leaves the branch column blank.
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 1) = "COLLECTION TOTAL"
            .Item(.Rows.Count - 1, 2) = Format(TotRec, "0.00")
            .Item(.Rows.Count - 1, 3) = Format(TotPay, "0.00")
            .Item(.Rows.Count - 1, 4) = Format(TotRec - TotPay, "0.00")
        End With
        ReSetMsfReport(0)
        Msf.Focus()
    End Sub
End Class
