' Lists saved purchase-order issues in the browse grid MsfShow and loads a chosen one back into
' the entry fields and the item grid Msf. FillShow queries PurchaseOrder, one row per order
' header, and binds the result to MsfShow. Clicking, entering a cell or double-clicking a browse
' row calls FillDatas, which takes the header keys from that row and reads its line rows into Msf.
' ViewShowTF is false while FillShow rebinds, so FillDatas does nothing during binding. The
' MsfShow key handler hides the grid, prints, or searches by PO number, date or party.
Imports System.Data.SqlClient

Partial Public Class FrmJewelleryPurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor property works. Pattern 1 gives aqua, 2
    ''' gives a light peach, and any other value, such as the 0 used on Leave, gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = System.Drawing.Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' With only the header row present, one data row is added and numbered so the cursor
            ' has a row to land on in column 1.
            If Msf.Rows.Count = 1 Then
                Msf.Rows.Count = Msf.Rows.Count + 1
                Msf.Row = Msf.Rows.Count - 1
                Call SnoFill(Msf)
            End If
            Msf.Col = 1
            Msf.Focus()
        End If
    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        Call FillShow()
    End Sub

    Private Sub FillShow()
        With MsfShow
            ' Binding a new DataSource can raise cell-entry events; with the flag false, FillDatas
            ' returns at once until it is set true again after the layout.
            ViewShowTF = False
            .Visible = True

            Dim SKCmd2 As SqlConnection
            Dim SKDA2 As SqlDataAdapter
            Dim SKDS2 As DataSet
            Dim Str2 As String

            SKCmd2 = New SqlConnection
            SKCmd2.ConnectionString = TranStr
            SKCmd2.Open()
            Str2 = ""
            ' Result columns by index: 0 PONo (from RecIssNo), 1 Dates, 2 Smith, 3 BillNos (from
            ' PONo), 4 RDate, 5 YearControl, 6 Branch, 7 RefNo, 8 CusCode, 9 MetalName. Columns 3
            ' to 8 are hidden below, but FillDatas still reads them by name.
            Str2 = "Select RecIssNo PONo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith,PONo BillNos,RDate,YearControl,Branch,RefNo,CusCode,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(D.Metal,'')) MetalName From PurchaseOrder D "
            Str2 += " where isnull(de,'')<>'Y' and  Entrypoint='PURCHASE ORDER' and RecIss='I' "
            Str2 += " Group By Metal,RecIssNo,PoNo,RDate,YearControl,Branch,RefNo,CusCode order by RDate Desc, RecIssNo Desc"

            SKDA2 = New SqlDataAdapter(Str2, SKCmd2)
            SKDS2 = New DataSet
            SKDA2.Fill(SKDS2, "SKPOIssS" & Node_ID)
            SKCmd2.Close()
            ' Clearing the old binding first makes the grid rebuild its columns from the new
            ' table.
            .DataSource = Nothing
            .DataSource = SKDS2.Tables("SKPOIssS" & Node_ID)

            .Cols(0).Width = 100
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 80
            .Cols(2).Width = 325
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False

            .Refresh()
            ViewShowTF = True
            .Focus()
        End With
    End Sub

    Private Sub FillDatas()
        ' cls runs before the guards, so it is called even when no row gets loaded.
        Call cls()
        If ViewShowTF = False Then Exit Sub
        If MsfShow.Rows.Count <= 1 Then Exit Sub
        With Msf
            ' Combo text is "name`code"; for example Smith "ABC" with CusCode "12" gives "ABC`12".
            ' Val turns a missing or non-numeric code into 0.
            CmbParty.Text = Trim(MsfShow(MsfShow.Row, "Smith") & "") & "`" & Val(Trim(MsfShow(MsfShow.Row, "CusCode") & ""))
            CboMetal.Text = Trim(MsfShow(MsfShow.Row, "MetalName") & "")
            DtpBillDate.Value = Format(MsfShow(MsfShow.Row, "RDate"), "dd/MMM/yyyy")
            Dim SqlCmd As SqlDataReader
            ' The browse column "PoNo" holds RecIssNo and "BillNos" holds PONo, so each is matched
            ' back to its source column. Text keys have single quotes doubled. IntLineSet ordering
            ' returns lines in their saved order.
            SqlCmd = SKDATA("Select (select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.DelvCusCode) DelvAddress,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.StaffCode) StaffName,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.SupvCode) SupvName,*  from PurchaseOrder D where isnull(De,'')<>'Y' and RecIssNo=" & Val(MsfShow(MsfShow.Row, "PoNo") & "") & " and RefNo=" & Val(MsfShow(MsfShow.Row, "RefNo") & "") & " and PoNo='" & Replace(Trim(MsfShow(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and YearControl='" & Replace(Trim(MsfShow(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and RDate='" & Format(MsfShow(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(MsfShow(MsfShow.Row, "Branch") & "") & " and EntryPoint='PURCHASE ORDER' and RecIss='I' Order by IntLineSet", TranCon)
            r = 0
            ' Loaded lines are appended after the first two rows, so the first line lands at row
            ' 2.
            .Rows.Count = 2
            Do While SqlCmd.Read
                ' Delivery, staff, manager, due date and remarks are header values, taken from the
                ' first line only.
                If r = 0 Then
                    CboDelivery.Text = Trim(SqlCmd("DelvAddress") & "") & "`" & Val(Trim(SqlCmd("DelvCusCode") & ""))
                    CboStaff.Text = Trim(SqlCmd("StaffName") & "") & "`" & Val(Trim(SqlCmd("StaffCode") & ""))
                    CboManager.Text = Trim(SqlCmd("SupvName") & "") & "`" & Val(Trim(SqlCmd("SupvCode") & ""))
                    DtpDueDate.Value = CDate(Format(SqlCmd("DueDate"), "dd/MMM/yyyy"))
                    TxtRemarks.Text = Trim(SqlCmd("Remarks") & "")
                End If
                With Msf
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 1) = Trim(SqlCmd("SubProName") & "")
                    .Item(.Row, 2) = Val(SqlCmd("Procode") & "")
                    .Item(.Row, 3) = Val(SqlCmd("Subcode") & "")
                    .Item(.Row, 4) = Trim(SqlCmd("Category") & "")
                    .Item(.Row, 5) = Trim(SqlCmd("MetalType") & "")
                    .Item(.Row, 6) = Format(Val(SqlCmd("Weight") & ""), "0.000")
                    .Item(.Row, 7) = Val(SqlCmd("Pieces") & "")
                    .Item(.Row, 8) = Format(Val(SqlCmd("TotWeight") & ""), "0.000")
                    ' From column 9 on, the number in the header cell picks the field. A header of
                    ' 3 reads BQty3; a non-numeric header gives 0 and reads BQty0.
                    For i As Integer = 9 To .Cols.Count - 1
                        .Item(.Row, i) = Val(SqlCmd("BQty" & Val(.Item(0, i) & "")) & "")
                    Next
                End With
                r = r + 1
            Loop
            Call CalM()
            Call SnoFill(Msf)
            ' Set again after CalM and SnoFill, so the party shown is always the browse row's,
            ' whatever those calls changed.
            CmbParty.Text = Trim(MsfShow(MsfShow.Row, "Smith") & "") & "`" & Val(Trim(MsfShow(MsfShow.Row, "CusCode") & ""))
            Call CalC()
        End With
    End Sub

    Private Sub MsfShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        ' A single click loads the order but keeps focus in the browse grid so the user can keep
        ' moving through rows.
        Call FillDatas()
        MsfShow.Focus()
    End Sub

    Private Sub MsfShow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.DoubleClick
        Call FillDatas()
        ' A double-click loads the order and hides the list, leaving the form on the loaded data.
        MsfShow.Visible = False
    End Sub

    Private Sub MsfShow_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnabledChanged

    End Sub

    Private Sub MsfShow_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        Call FillDatas()
        MsfShow.Focus()
    End Sub

    Private Sub MsfShow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        ' Escape and Enter both just hide the list. Enter is marked handled so the key goes no
        ' further.
        If e.KeyCode = Keys.Escape Then
            MsfShow.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            e.Handled = True
            MsfShow.Visible = False
        ElseIf e.KeyCode = Keys.D Then
            Call cmdPrint_Click(cmdPrint, SKClick)
        ElseIf e.KeyCode = Keys.F AndAlso e.Modifiers = Keys.Control Then
            With MsfShow
                Dim i As Integer = 0, Stext As Integer
                ' Ctrl+F searches on the current column: 0 by PO number, 1 by date, 2 by party.
                If .Col = 0 Then
                    Stext = Val(InputBox("ENTER THE PO NO", ""))
                    ' Non-numeric input becomes 0 and is rejected. A number with no match in
                    ' column 0 leaves the selection unchanged, with no message.
                    If Val(Stext) <= 0 Then MsgBox("Invalid BillNo") : Exit Sub
                    For i = 1 To .Rows.Count - 1
                        If Val(.Item(i, 0) & "") = Val(Stext) Then
                            .Row = i
                            .Col = 0
                            .Focus()
                            Exit Sub
                        End If
                    Next
                ElseIf .Col = 1 Then
                    conset.MsgReturn = ""
                    conset.MsgMessage = "ENTER THE PO DATE"
                    conset.MsgTitle = "J.Smith"
                    ' The date dialog opens in mode "4", seeded from the current row's date.
                    conset.SKDateMachineNew(.Item(.Row, 1))
                    FrmMsgBox.DtpFrDate.Value = Format(chkdate, "dd/MMM/yyyy")
                    conset.MsgShow = "4"
                    FrmMsgBox.ShowDialog()
                    If Trim(MsgReturn) = "" Then MsgBox("Invalid Date") : Exit Sub
                    Dim Dts As Date = Trim(conset.MsgReturn)
                    ' The date search starts at the current row and goes down, so earlier rows are
                    ' never matched. Formatting both sides as dd/MMM/yyyy ignores any time part.
                    For i = .Row To .Rows.Count - 1
                        If Format(.Item(i, "RDate"), "dd/MMM/yyyy") = Format(Dts, "dd/MMM/yyyy") Then
                            .Row = i
                            .Col = 1
                            .Focus()
                            Exit Sub
                        End If
                    Next
                ElseIf .Col = 2 Then
                    PanelFind.Visible = True
                    ' Only customers that are not deleted and have a non-deleted AcHeadMaster
                    ' entry with a non-empty metals value are listed.
                    CboFind = FillComboBox1(CboFind, "Select CusName Name,CusCode Code From Customer  where isnull(de,'')<>'Y' and  CusCode in(select CusCode from " & TRANDB & ".Dbo.AcHeadMaster Where isnull(de,'')<>'Y' and isnull(metals,'')<>'') AND ISNULL(DE,'')<>'Y' Order By Name", MainCon, "", 1)
                    CboFind.Focus()
                End If
            End With
        End If
    End Sub
End Class
