' Handles a click on the outstanding grid Msf: it finds which bill table holds the selected row's
' bill, writes that bill's keys to a small text file, calls the matching view routine, then
' refills LstDetails with the bill's outstanding entries and sets the account label. The lookup
' tries TravelsBill when grid column 9 holds 9; otherwise it tries DPurchase, Sales, SalesTmp and
' SalesReturn in that order and stops at the first match. The Sales and SalesTmp paths set
' CollectionTable and SalesTable before ViewShowS is called. The remaining handlers call
' BackColorSk with 1 when a field gains focus and 0 when it loses it.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.IO.Stream

Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Table names chosen by the bill lookup in Msf_Click. Only the Sales and SalesTmp paths assign
    ''' them, so other paths leave whatever an earlier click stored.
    ''' </summary>
    Dim CollectionTable, SalesTable As String
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        With Msf
            C1FlexGrid2.Clear()
            ' Row 0 is the header row. A header click, a false ViewState or a hidden C1FlexGrid2
            ' ends the handler right after C1FlexGrid2 is cleared, so LstDetails and LblAcName
            ' keep their previous contents.
            If .Row <= 0 Or ViewState = False Then Exit Sub
            If C1FlexGrid2.Visible = False Then Exit Sub
            Dim DrRet As SqlClient.SqlDataReader
            ' Column 9 holding 9 marks a travels bill. Val turns blank or non-numeric text into 0,
            ' which sends the row down the purchase and sales chain.
            If Val(.Item(.Row, 9)) = 9 Then
                ' The bill number comes from column 7 and the date from column 0, each with single
                ' quotes doubled so an apostrophe stays inside the SQL literal. Rows with de = 'Y'
                ' are skipped, and isnull treats a null de as not flagged.
                DrRet = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from TravelsBill with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                If DrRet.Read = True Then
                    Dim J As Integer = 1
                    ' File number 1 here must match J in the PrintLine calls below.
                    ' OpenMode.Output replaces any earlier file of the same name.
                    FileOpen(1, SKCurDir & "\SupTravelsPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    ' Appending an empty string turns a DBNull into text, and Val then gives 0 for
                    ' it, so a null RefNo is written as 0.
                    PrintLine(J, "RefNo" & Space(7) & ":" & Val(DrRet.Item("RefNo") & ""))
                    PrintLine(J, "RecIssNo" & Space(4) & ":" & Val(DrRet.Item("RecIssNo") & ""))
                    PrintLine(J, "BillType" & Space(4) & ":" & "I")
                    PrintLine(J, "YearControl" & Space(1) & ":" & Trim(DrRet.Item("YearControl") & ""))
                    PrintLine(J, "BillDate" & Space(4) & ":" & Format(DrRet.Item("RDate"), "dd/MMM/yyyy"))
                    ' The file is closed before ViewShowTravels is called, so all five lines are
                    ' written out by the time that routine runs.
                    FileClose(1)
                    DrRet.Close()
                    ViewShowTravels()
                Else
                    DrRet.Close()
                End If
            Else
                ' For a non-travels bill, purchase, sales, temporary sales and sales returns are
                ' tried in turn. Each query runs only after the previous reader has closed without
                ' a row.
                DrRet = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from DPurchase with (nolock) where  isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                If DrRet.Read = True Then
                    Dim J As Integer = 1
                    FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(J, "RefNo" & Space(7) & ":" & Val(DrRet.Item("RefNo") & ""))
                    PrintLine(J, "RecIssNo" & Space(4) & ":" & Val(DrRet.Item("RecIssNo") & ""))
                    PrintLine(J, "BillType" & Space(4) & ":" & "I")
                    PrintLine(J, "YearControl" & Space(1) & ":" & Trim(DrRet.Item("YearControl") & ""))
                    PrintLine(J, "BillDate" & Space(4) & ":" & Format(DrRet.Item("RDate"), "dd/MMM/yyyy"))
                    FileClose(1)
                    DrRet.Close()
                    ViewShow()
                Else
                    DrRet.Close()

                    DrRet = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from Sales with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                    If DrRet.Read = True Then
                        Dim J As Integer = 1
                        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                        PrintLine(J, "RefNo" & Space(7) & ":" & Val(DrRet.Item("RefNo") & ""))
                        PrintLine(J, "RecIssNo" & Space(4) & ":" & Val(DrRet.Item("RecIssNo") & ""))
                        PrintLine(J, "BillType" & Space(4) & ":" & "I")
                        PrintLine(J, "YearControl" & Space(1) & ":" & Trim(DrRet.Item("YearControl") & ""))
                        PrintLine(J, "BillDate" & Space(4) & ":" & Format(DrRet.Item("RDate"), "dd/MMM/yyyy"))
                        FileClose(1)
                        DrRet.Close()
                        ' Sales pairs with the Collection table. The SalesTmp branch below uses
                        ' CollectionTmp and SalesTmp instead for the same ViewShowS call.
                        CollectionTable = "Collection"
                        SalesTable = "Sales"
                        ViewShowS()
                    Else
                        DrRet.Close()
                        DrRet = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from SalesTmp with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                        If DrRet.Read = True Then
                            Dim J As Integer = 1
                            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                            PrintLine(J, "RefNo" & Space(7) & ":" & Val(DrRet.Item("RefNo") & ""))
                            PrintLine(J, "RecIssNo" & Space(4) & ":" & Val(DrRet.Item("RecIssNo") & ""))
                            PrintLine(J, "BillType" & Space(4) & ":" & "I")
                            PrintLine(J, "YearControl" & Space(1) & ":" & Trim(DrRet.Item("YearControl") & ""))
                            PrintLine(J, "BillDate" & Space(4) & ":" & Format(DrRet.Item("RDate"), "dd/MMM/yyyy"))
                            FileClose(1)
                            DrRet.Close()
                            CollectionTable = "CollectionTmp"
                            SalesTable = "SalesTmp"
                            ViewShowS()
                        Else
                            DrRet.Close()
                            ' This is the last table tried. If it has no row, no file is written
                            ' and no view routine runs, but LstDetails is still refreshed below.
                            DrRet = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from SalesReturn with (nolock) where  isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                            If DrRet.Read = True Then
                                Dim J As Integer = 1
                                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                                PrintLine(J, "RefNo" & Space(7) & ":" & Val(DrRet.Item("RefNo") & ""))
                                PrintLine(J, "RecIssNo" & Space(4) & ":" & Val(DrRet.Item("RecIssNo") & ""))
                                PrintLine(J, "BillType" & Space(4) & ":" & "I")
                                PrintLine(J, "YearControl" & Space(1) & ":" & Trim(DrRet.Item("YearControl") & ""))
                                PrintLine(J, "BillDate" & Space(4) & ":" & Format(DrRet.Item("RDate"), "dd/MMM/yyyy"))
                                FileClose(1)
                                DrRet.Close()
                                ViewShowSR()
                            Else
                                DrRet.Close()
                            End If

                        End If
                    End If
                End If
            End If
        End With

        ' Clear removes the columns as well as the items, so the six columns are rebuilt on every
        ' click.
        With LstDetails
            .Clear()
            .Items.Clear()
            .Columns.Add("BillNo", 75, HorizontalAlignment.Left)
            .Columns.Add("Date", 100, HorizontalAlignment.Left)
            .Columns.Add("CAmount", 100, HorizontalAlignment.Right)
            .Columns.Add("DAmount", 100, HorizontalAlignment.Right)
            .Columns.Add("Details", 300, HorizontalAlignment.Left)
            .Columns.Add("Others", 300, HorizontalAlignment.Left)
            Dim DrRet As SqlDataReader
            ' The customer code is the text after the backtick in CmbParty. For "ABC STORES`125",
            ' InStr gives 11, Mid starts at 12 and Val gives 125. Without a backtick, InStr is 0,
            ' Mid returns the whole text, and Val gives 0 when that text starts with a letter.
            ' Entries are listed in Rdate order.
            DrRet = SKDATA("Select * from OutStanding with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(Msf.Item(Msf.Row, 7)), "'", "''") & "' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " Order by Rdate", TranCon)
            Do While DrRet.Read = True
                ' Each entry's first cell shows grid column 1 of the clicked row. The entry's own
                ' BillNo goes into the Others column instead.
                .Items.Add(UCase(Trim(Msf.Item(Msf.Row, 1))))
                ' The argument to SubItems.Add only sets the initial text, and the Text assignment
                ' replaces it at once.
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Format(DrRet.Item("Rdate"), "dd/MM/yy")
                ' A reciss of R puts the amount in the CAmount column. Any other value, including
                ' blank, leaves that cell empty and puts the amount in the following cell.
                If UCase(Trim(DrRet.Item("reciss") & "")) = "R" Then
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(Trim(DrRet.Item("Amount") & "")), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = ""
                Else
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(Trim(DrRet.Item("Amount") & "")), "0.00")
                End If
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(DrRet.Item("chqno") & "")
                ' The Details cell is subitem 4, after Date, CAmount and DAmount, and holds the
                ' cheque number. A non-null cheque date is appended after a dash in dd/MMM/yyyy
                ' form.
                If DrRet.Item("Chqdate") IsNot DBNull.Value Then _
                .Items(.Items.Count - 1).SubItems(4).Text = .Items(.Items.Count - 1).SubItems(4).Text & "-" & Format(DrRet.Item("chqdate"), "dd/MMM/yyyy")
                ' Others shows the entry's BillNo followed by its flag in square brackets. A null
                ' flag gives empty brackets.
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(DrRet.Item("BillNo") & "") & "[" & Trim(DrRet.Item("flag") & "") & "]"
            Loop
            DrRet.Close()
            ' The label starts with grid column 10 and then gets the customer name for column 8's
            ' code appended in upper case. The name lookup uses MainCon, not TranCon. If no
            ' customer row matches, only the column 10 text remains.
            LblAcName.Text = Trim(Msf.Item(Msf.Row, 10))
            DrRet = SKDATA("Select CusName from Customer with (nolock) where cuscode=" & Val(Trim(Msf.Item(Msf.Row, 8))) & "", MainCon)
            If DrRet.Read = True Then LblAcName.Text = LblAcName.Text & "  " & UCase(Trim(DrRet.Item("cusname") & ""))
            DrRet.Close()
        End With
    End Sub

#Region "Gen Events"
    ''' <summary>
    ''' Leave handlers pass 0 to BackColorSk. Fields that also have an Enter handler pass 1 on
    ''' entry, so the two calls bracket each visit to the field.
    ''' </summary>
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Nothing runs on a selection change. Only the Leave call above applies to this box.
    ''' </summary>
    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' The combo boxes, TxtChqNo and TxtRemarks get only the Leave call, with no matching Enter
    ''' handler in this file.
    ''' </summary>
    Private Sub CboBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboColl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboPBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub cboProject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.Leave
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' TxtBal, TxtCr, TxtDr, TxtTotal, TxtTotBal, TxtTotCr and TxtTotDr each pair an Enter call
    ''' passing 1 with a Leave call passing 0.
    ''' </summary>
    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtChqNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChqNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCr.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDr.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The total fields follow the same 1-on-Enter, 0-on-Leave pairing as the fields above.
    ''' </summary>
    Private Sub TxtTotBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotBal.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotCr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotCr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotCr.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave
        Call BackColorSk(sender, 0)
    End Sub
#End Region

End Class
