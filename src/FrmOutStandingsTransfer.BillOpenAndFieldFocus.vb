' When a row of the Msf grid is clicked, the code looks up that row's bill in several bill tables
' in a fixed order, stopping at the first match. It writes the match's RefNo, RecIssNo,
' YearControl and date as aligned "label:value" lines to a text file under SKCurDir, then calls
' the viewer routine for that table. It then rebuilds LstDetails with the party's OutStanding
' entries for the bill and sets LblAcName. CollectionTable and SalesTable are assigned only just
' before ViewShowS runs. The other handlers recolour fields through BackColorSk, passing 1 on
' Enter and 0 on Leave.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds "Collection" or "CollectionTmp" only after a Sales or SalesTmp match; other branches
    ''' leave the value from an earlier click unchanged.
    ''' </summary>
    Dim CollectionTable As String
    Dim SalesTable As String

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        With Msf
            ' The second grid is cleared before the guards below, so even a click that exits early
            ' leaves it empty.
            C1FlexGrid2.Clear()
            Dim Rdr As SqlDataReader
            ' Row 0 is the header row, and nothing happens while ViewState is False.
            If .Row <= 0 Or ViewState = False Then Exit Sub
            If C1FlexGrid2.Visible = False Then Exit Sub
            ' A value of 9 in column 9 sends the lookup to TravelsBill only; any other value tries
            ' DPurchase, Sales, SalesTmp and SalesReturn in that order. Column 7 supplies BillNo
            ' and column 0 supplies the date compared with Rdate.
            If Val(.Item(.Row, 9)) = 9 Then
                ' Single quotes in the grid text are doubled so they cannot end the SQL string
                ' literal early.
                Rdr = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from TravelsBill with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                If Rdr.Read Then
                    ' OpenMode.Output truncates the file, so each click replaces the previous
                    ' bill's lines rather than appending.
                    FileOpen(1, SKCurDir & "\SupTravelsPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    ' Labels are padded to 12 characters so the colons line up: "RefNo" is 5
                    ' characters plus 7 spaces, and "YearControl" is 11 plus 1. A null RefNo
                    ' becomes "" and Val turns it into 0.
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(Rdr("RefNo") & ""))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Rdr("RecIssNo") & ""))
                    ' BillType is written as the fixed letter "I" whichever table matched.
                    PrintLine(1, "BillType" & Space(4) & ":" & "I")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Rdr("YearControl") & ""))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(Rdr("RDate"), "dd/MMM/yyyy"))
                    FileClose(1)
                    ' The reader is closed after the file is written and before the viewer routine
                    ' is called.
                    Rdr.Close()

                    ViewShowTravels()

                Else
                    Rdr.Close()
                End If
            Else
                ' DPurchase is checked before the sales tables, so a bill number and date present
                ' in both opens as a purchase.
                Rdr = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from DPurchase with (nolock) where  isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                If Rdr.Read Then
                    FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "RefNo" & Space(7) & ":" & Val(Rdr("RefNo") & ""))
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Rdr("RecIssNo") & ""))
                    PrintLine(1, "BillType" & Space(4) & ":" & "I")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Rdr("YearControl") & ""))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(Rdr("RDate"), "dd/MMM/yyyy"))
                    FileClose(1)
                    Rdr.Close()

                    ViewShow()

                Else
                    ' The reader must be closed before the same variable is reassigned to the next
                    ' query.
                    Rdr.Close()
                    Rdr = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from Sales with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                    If Rdr.Read Then
                        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                        PrintLine(1, "RefNo" & Space(7) & ":" & Val(Rdr("RefNo") & ""))
                        PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Rdr("RecIssNo") & ""))
                        PrintLine(1, "BillType" & Space(4) & ":" & "I")
                        PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Rdr("YearControl") & ""))
                        PrintLine(1, "BillDate" & Space(4) & ":" & Format(Rdr("RDate"), "dd/MMM/yyyy"))
                        FileClose(1)
                        Rdr.Close()
                        ' The regular Sales match pairs the Collection table with Sales for
                        ' ViewShowS.
                        CollectionTable = "Collection"
                        SalesTable = "Sales"

                        ViewShowS()
                    Else
                        Rdr.Close()
                        Rdr = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from SalesTmp with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                        If Rdr.Read Then
                            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                            PrintLine(1, "RefNo" & Space(7) & ":" & Val(Rdr("RefNo") & ""))
                            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Rdr("RecIssNo") & ""))
                            PrintLine(1, "BillType" & Space(4) & ":" & "I")
                            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Rdr("YearControl") & ""))
                            PrintLine(1, "BillDate" & Space(4) & ":" & Format(Rdr("RDate"), "dd/MMM/yyyy"))
                            FileClose(1)
                            Rdr.Close()
                            ' A SalesTmp match switches both names to the temporary tables before
                            ' the same ViewShowS call.
                            CollectionTable = "CollectionTmp"
                            SalesTable = "SalesTmp"
                            ViewShowS()
                        Else
                            Rdr.Close()
                            ' SalesReturn is the last table tried, and this branch leaves
                            ' CollectionTable and SalesTable as they were.
                            Rdr = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from SalesReturn with (nolock) where  isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                            If Rdr.Read Then
                                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                                PrintLine(1, "RefNo" & Space(7) & ":" & Val(Rdr("RefNo") & ""))
                                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(Rdr("RecIssNo") & ""))
                                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Rdr("YearControl") & ""))
                                PrintLine(1, "BillDate" & Space(4) & ":" & Format(Rdr("RDate"), "dd/MMM/yyyy"))
                                FileClose(1)
                                Rdr.Close()
                                ViewShowSR()
                            Else
                                ' When no table matches, no file is written and no viewer opens,
                                ' but the list below is still rebuilt.
                                Rdr.Close()
                            End If
                        End If
                    End If
                End If
            End If

        End With

        ' This block runs for every click that passed the guards, whether or not a bill was found.
        With LstDetails
            ' ListView.Clear removes the columns as well as the items, so the six columns are
            ' added again on each click without piling up.
            .Clear()
            .Items.Clear()
            .Columns.Add("BillNo", 75, HorizontalAlignment.Left)
            .Columns.Add("Date", 100, HorizontalAlignment.Left)
            .Columns.Add("CAmount", 100, HorizontalAlignment.Right)
            .Columns.Add("DAmount", 100, HorizontalAlignment.Right)
            .Columns.Add("Details", 300, HorizontalAlignment.Left)
            .Columns.Add("Others", 300, HorizontalAlignment.Left)

            Dim Rdr As SqlDataReader
            ' The customer code is the text after the backtick in CmbParty. For example, "RAJ
            ' STORES`1024" yields 1024. If there is no backtick, InStr returns 0 and Mid takes the
            ' whole text, and Val of a name gives 0. Rows are returned in Rdate order.
            Rdr = SKDATA("Select * from OutStanding with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(Msf.Item(Msf.Row, 7)), "'", "''") & "' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " Order by Rdate", TranCon)
            While Rdr.Read
                ' The first column shows grid column 1 in upper case for every entry, not the
                ' OutStanding row's own BillNo.
                .Items.Add(UCase(Trim(Msf.Item(Msf.Row, 1))))

                ' Each SubItems.Add appends the next column in order, and the value passed is
                ' replaced when Text is set. The column order must match the headers added above.
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Format(Rdr("Rdate"), "dd/MM/yy")
                ' A reciss of "R" puts the amount under CAmount and leaves DAmount blank, so an
                ' Amount of 1500 shows "1500.00" in CAmount. Any other value puts the amount under
                ' DAmount instead.
                If UCase(Trim(Rdr("reciss") & "")) = "R" Then
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(Trim(Rdr("Amount") & "")), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = ""
                Else
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(Trim(Rdr("Amount") & "")), "0.00")
                End If

                .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(Rdr("chqno") & "")
                ' Index 4 is the Details column, counting the item text as 0. A cheque number
                ' "123456" with a date becomes "123456-05/Mar/2024", and a null cheque date leaves
                ' only the number.
                If Not (Rdr("Chqdate") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(4).Text = .Items(.Items.Count - 1).SubItems(4).Text & "-" & Format(Rdr("chqdate"), "dd/MMM/yyyy")

                ' The Others column joins BillNo with flag in brackets, so bill "105" with flag
                ' "P" shows "105[P]".
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(Rdr("BillNo") & "") & "[" & Trim(Rdr("flag") & "") & "]"
            End While
            Rdr.Close()

            ' The label starts from grid column 10. The customer name is then looked up by the
            ' code in column 8 and appended after two spaces.
            LblAcName.Text = Trim(Msf.Item(Msf.Row, 10))

            ' This lookup uses MainCon, while the bill and OutStanding queries above use TranCon.
            Rdr = SKDATA("Select CusName from Customer with (nolock) where cuscode=" & Val(Trim(Msf.Item(Msf.Row, 8))) & "", MainCon)
            If Rdr.Read Then LblAcName.Text = LblAcName.Text & "  " & UCase(Trim(Rdr("cusname") & ""))
            Rdr.Close()

        End With
    End Sub

    ''' <summary>
    ''' Leave handlers call BackColorSk with 0. The Enter handlers below pass 1 for the same fields,
    ''' so each field switches between the two states as focus moves.
    ''' </summary>
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged

    End Sub

    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboColl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' TxtBal is one of the fields with both Enter and Leave handlers. The combo boxes, TxtChqNo
    ''' and TxtRemarks have only Leave handlers here.
    ''' </summary>
    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChqNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
