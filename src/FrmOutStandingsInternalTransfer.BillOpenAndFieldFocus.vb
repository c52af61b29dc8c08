' When a row of the grid Msf is clicked, the form looks up the bill that row names, writes the
' bill's key fields to a small text file and opens a detail view for it. It then fills LstDetails
' with the outstanding entries for that bill and the selected party, and shows the account name.
' When grid column 9 holds 9, the lookup uses TravelsBill. Otherwise it tries DPurchase, Sales,
' SalesTmp and SalesReturn in that order and stops at the first match. The remaining handlers
' recolour input controls through BackColorSk, passing 1 on Enter and 0 on Leave.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds a pair of table names chosen by which table matched: "Collection" and "Sales", or
    ''' "CollectionTmp" and "SalesTmp". In this file the pair is set only just before ViewShowS is
    ''' called.
    ''' </summary>
    Dim CollectionTable As String
    Dim SalesTable As String

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click
        With Msf
            Dim MyData As SqlDataReader
            ' C1FlexGrid2 is cleared before the guards run, so a click that exits early still
            ' leaves it empty.
            C1FlexGrid2.Clear()
            ' Row 0 is the header row. Both guards end the whole Sub, so the LstDetails listing
            ' below is also skipped.
            If .Row <= 0 Or ViewState = False Then Exit Sub
            If C1FlexGrid2.Visible = False Then Exit Sub
            ' Val turns the cell text into a number, so "9" and "9.0" both route to TravelsBill.
            ' Any other value, including an empty cell (0), goes down the purchase and sales
            ' chain.
            If Val(.Item(.Row, 9)) = 9 Then
                ' The bill number comes from grid column 7 and the date from column 0. Single
                ' quotes are doubled so each value stays inside its SQL string literal. Rows whose
                ' de is 'Y' are excluded, while a NULL de counts as not deleted.
                MyData = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from TravelsBill with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                If MyData.Read = True Then
                    ' File number 1 opened for Output truncates any earlier content, so each click
                    ' replaces the file. Travel bills go to SupTravelsPrint.txt, and every other
                    ' branch writes SupSalPrint.txt.
                    FileOpen(1, SKCurDir & "\SupTravelsPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    ' The Space padding puts each colon at the same offset: "RefNo" is 5
                    ' characters plus 7 spaces, "RecIssNo" 8 plus 4, and "YearControl" 11 plus 1,
                    ' so each label fills 12 characters. A NULL RefNo becomes "" and then Val
                    ' gives 0.
                    PrintLine(1, "RefNo" + Space(7) + ":" & Val(MyData.Item("RefNo") & ""))
                    PrintLine(1, "RecIssNo" + Space(4) + ":" & Val(MyData.Item("RecIssNo") & ""))
                    PrintLine(1, "BillType" + Space(4) + ":I")
                    PrintLine(1, "YearControl" + Space(1) + ":" + Trim(MyData.Item("YearControl") & ""))
                    PrintLine(1, "BillDate" + Space(4) + ":" + Format(MyData.Item("RDate"), "dd/MMM/yyyy"))
                    ' The file is closed, and so written out, before the view for the bill is
                    ' opened.
                    FileClose(1)
                    MyData.Close()
                    ViewShowTravels()
                Else
                    ' With no match, no file is written and no view opens, but the listing below
                    ' still runs.
                    MyData.Close()
                End If
            Else
                ' DPurchase is checked first, so a bill number and date found both here and in
                ' Sales opens only the purchase view.
                MyData = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from DPurchase with (nolock) where  isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                If MyData.Read = True Then
                    FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "RefNo" + Space(7) + ":" & Val(MyData.Item("RefNo") & ""))
                    PrintLine(1, "RecIssNo" + Space(4) + ":" & Val(MyData.Item("RecIssNo") & ""))
                    PrintLine(1, "BillType" + Space(4) + ":I")
                    PrintLine(1, "YearControl" + Space(1) + ":" + Trim(MyData.Item("YearControl") & ""))
                    PrintLine(1, "BillDate" + Space(4) + ":" + Format(MyData.Item("RDate"), "dd/MMM/yyyy"))
                    FileClose(1)
                    MyData.Close()
                    ViewShow()
                Else
                    ' The previous reader is closed before MyData is reassigned to the next
                    ' table's query.
                    MyData.Close()
                    MyData = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from Sales with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                    If MyData.Read = True Then
                        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                        PrintLine(1, "RefNo" + Space(7) + ":" & Val(MyData.Item("RefNo") & ""))
                        PrintLine(1, "RecIssNo" + Space(4) + ":" & Val(MyData.Item("RecIssNo") & ""))
                        PrintLine(1, "BillType" + Space(4) + ":I")
                        PrintLine(1, "YearControl" + Space(1) + ":" + Trim(MyData.Item("YearControl") & ""))
                        PrintLine(1, "BillDate" + Space(4) + ":" + Format(MyData.Item("RDate"), "dd/MMM/yyyy"))
                        FileClose(1)
                        MyData.Close()
                        ' A bill found in Sales pairs its view with the Collection table.
                        CollectionTable = "Collection"
                        SalesTable = "Sales"
                        ViewShowS()
                    Else
                        MyData.Close()
                        MyData = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from SalesTmp with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                        If MyData.Read = True Then
                            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                            PrintLine(1, "RefNo" + Space(7) + ":" & Val(MyData.Item("RefNo") & ""))
                            PrintLine(1, "RecIssNo" + Space(4) + ":" & Val(MyData.Item("RecIssNo") & ""))
                            PrintLine(1, "BillType" + Space(4) + ":I")
                            PrintLine(1, "YearControl" + Space(1) + ":" + Trim(MyData.Item("YearControl") & ""))
                            PrintLine(1, "BillDate" + Space(4) + ":" + Format(MyData.Item("RDate"), "dd/MMM/yyyy"))
                            FileClose(1)
                            MyData.Close()
                            ' The temporary tables are paired the same way, so ViewShowS is called
                            ' with the Tmp names.
                            CollectionTable = "CollectionTmp"
                            SalesTable = "SalesTmp"
                            ViewShowS()
                        Else
                            MyData.Close()
                            MyData = SKDATA("Select top 1 RefNo,RecIssNo,YearControl,RDate from SalesReturn with (nolock) where  isnull(de,'')<>'Y' and BillNo='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' and Rdate='" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "'", TranCon)
                            If MyData.Read = True Then
                                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                                PrintLine(1, "RefNo" + Space(7) + ":" & Val(MyData.Item("RefNo") & ""))
                                PrintLine(1, "RecIssNo" + Space(4) + ":" & Val(MyData.Item("RecIssNo") & ""))
                                PrintLine(1, "BillType" + Space(4) + ":I")
                                PrintLine(1, "YearControl" + Space(1) + ":" + Trim(MyData.Item("YearControl") & ""))
                                PrintLine(1, "BillDate" + Space(4) + ":" + Format(MyData.Item("RDate"), "dd/MMM/yyyy"))
                                FileClose(1)
                                MyData.Close()
                                ' SalesReturn has its own view and does not change CollectionTable
                                ' or SalesTable.
                                ViewShowSR()
                            Else
                                MyData.Close()
                            End If
                        End If
                    End If
                End If
            End If
        End With
        With LstDetails
            ' ListView.Clear removes the columns as well as the items, so the six columns are
            ' added again on every click.
            LstDetails.Clear()
            LstDetails.Items.Clear()
            LstDetails.Columns.Add("BillNo", 75, HorizontalAlignment.Left)

            LstDetails.Columns.Add("Date", 100, HorizontalAlignment.Left)
            LstDetails.Columns.Add("CAmount", 100, HorizontalAlignment.Right)
            LstDetails.Columns.Add("DAmount", 100, HorizontalAlignment.Right)
            LstDetails.Columns.Add("Details", 300, HorizontalAlignment.Left)
            LstDetails.Columns.Add("Others", 300, HorizontalAlignment.Left)
            Dim MyData As SqlDataReader
            ' The customer code is the text after the backtick in CmbParty. For "ABC`125", InStr
            ' returns 4 and Mid from 5 gives "125", which becomes 125. Without a backtick, Mid
            ' returns the whole text and Val of a leading name gives 0. Entries are filtered by
            ' bill and customer only, not by date.
            MyData = SKDATA("Select * from OutStanding with (nolock) where isnull(de,'')<>'Y' and  BillNo='" & Replace(Trim(Msf.Item(Msf.Row, 7)), "'", "''") & "' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " Order by Rdate", TranCon)
            While MyData.Read = True
                ' The first column shows grid column 1 in upper case, not the OutStanding row's
                ' BillNo.
                LstDetails.Items.Add(UCase(Trim(Msf.Item(Msf.Row, 1))))
                Dim i As Integer = LstDetails.Items.Count - 1
                ' Each SubItems.Add appends a subitem whose starting text is the argument, and
                ' that text is overwritten at once. The column is therefore set by the order of
                ' the Add calls, not by the number passed.
                LstDetails.Items(i).SubItems.Add(0).Text = Format(MyData.Item("Rdate"), "dd/MM/yy")
                ' A reciss of "R" puts the amount in CAmount and leaves DAmount blank. Otherwise
                ' the first Add fills CAmount with "" and the second puts the amount in DAmount.
                ' An amount of "1500" shows as "1500.00", and a NULL amount as "0.00".
                If UCase(Trim(MyData.Item("reciss") & "")) = "R" Then
                    LstDetails.Items(i).SubItems.Add(1).Text = Format(Val(Trim(MyData.Item("Amount") & "")), "0.00")
                    LstDetails.Items(i).SubItems.Add(2).Text = ""
                Else
                    LstDetails.Items(i).SubItems.Add(1).Text = ""
                    LstDetails.Items(i).SubItems.Add(1).Text = Format(Val(Trim(MyData.Item("Amount") & "")), "0.00")
                End If
                ' SubItems(4) is the Details column, because SubItems(0) is the item's own text.
                ' The cheque number goes here, followed by "-" and the cheque date when that date
                ' is not NULL.
                LstDetails.Items(i).SubItems.Add(4).Text = Trim(MyData.Item("chqno") & "")
                If MyData.Item("Chqdate") IsNot DBNull.Value Then LstDetails.Items(LstDetails.Items.Count - 1).SubItems(4).Text = LstDetails.Items(LstDetails.Items.Count - 1).SubItems(4).Text & "-" & Format(MyData.Item("chqdate"), "dd/MMM/yyyy")
                ' The Others column shows the stored BillNo with its flag in brackets, for example
                ' "B12[X]".
                LstDetails.Items(i).SubItems.Add(5).Text = Trim(MyData.Item("BillNo") & "") & "[" & Trim(MyData.Item("flag") & "") & "]"
            End While
            MyData.Close()
            ' The label starts with grid column 10. The customer name, looked up on MainCon with
            ' grid column 8 as the code, is appended after two spaces only when a row is found.
            LblAcName.Text = Trim(Msf.Item(Msf.Row, 10))
            MyData = SKDATA("Select CusName from Customer with (nolock) where cuscode=" & Val(Trim(Msf.Item(Msf.Row, 8))) & "", MainCon)
            If MyData.Read = True Then LblAcName.Text = LblAcName.Text & "  " & UCase(Trim(MyData.Item("cusname") & ""))
            MyData.Close()
        End With
    End Sub

    ''' <summary>
    ''' The combo boxes only restore their colour on Leave; none of them has an Enter handler in
    ''' this file.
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
    ''' TxtBal, TxtCr, TxtDr and the total boxes each pair an Enter handler that passes 1 with a
    ''' Leave handler that passes 0.
    ''' </summary>
    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Leave
        BackColorSk(sender, 0)

    End Sub

    ''' <summary>
    ''' TxtChqNo and TxtRemarks only have Leave handlers here, so this file never sets their entry
    ''' colour.
    ''' </summary>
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

    ''' <summary>
    ''' The total boxes follow the same Enter and Leave pairing as the entry boxes above.
    ''' </summary>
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

    ''' <summary>
    ''' TxtTotDr completes the pairs, so each total box set to 1 on entering is set back to 0 on
    ''' leaving.
    ''' </summary>
    Private Sub TxtTotDr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDr.Leave
        BackColorSk(sender, 0)
    End Sub



End Class
