' The screen starts in Load, which fills the metal, branch and counter lists, closes itself if
' there is no branch or counter, and then clicks New. New clears the screen and previews the next
' issue number. Pick-list grids fill the amount and old-metal lines, and every key that edits a
' line reruns CalC, which totals the three grids into the issue and current fields. cmdSave runs
' CalC again and calls Save only if CalC reached its end and set SaveYN. Save writes every row in
' one transaction, TRANS on TranCon, using the shared parameters in MainForm.StrSqlT, and rolls
' the whole bill back on the first error. Show fills MsfShow, and FillDatas loads the chosen bill
' back into the grids so it can be viewed or modified.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
' More members of FrmSmithIssue. The screen is the issue side of
' FrmSmithReceiptBalance (the same grids and fields), so these are that screen's members turned to
' the issue: the start and New, the totals (CalC), the lists behind the grids, the show list and
' the save. The save writes what this screen's own print, show, modify and delete read back, and
' what the smith balance and the assembling screen read: DPurchase rows of EntryPoint
' 'SMITH ISSUE', the smith's side Flag 'D' RecIss 'I' and the counter account's side Flag 'P'
' RecIss 'R' under one bill, for each line of the amount, old metal and barcode grids, and the
' conversion rows when a rate is given; a barcode issued is marked issued in Taged and TagStone.
Partial Public Class FrmSmithIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MainForm is shown and becomes the MDI parent, so this screen opens inside it.
    ''' </summary>
    Public Sub New()
        Call InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Runs on every activation, so any other open form that is not tagged "mainform" is minimized
    ''' each time this screen comes forward.
    ''' </summary>
    Private Sub FrmSmithIssue_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub

    ''' <summary>
    ''' Closing brings the main form's picture back and calls its ViewSet to restore the main view.
    ''' </summary>
    Private Sub FrmSmithIssue_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' The Width and Height set here are set again on Activated, so a resize does not last past the
    ''' next activation.
    ''' </summary>
    Private Sub FrmSmithIssue_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        With Me.CboConvertType
            .Items.Clear()
            .Items.Add("Cash To Weight")
            .Items.Add("Weight To Cash")
            .Text = .Items.Item(0)
        End With
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        ' Branches are limited to the logged-in company code, and cash counters to this node, each
        ' passed as a query parameter.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and CompCode=@CompCode", MainCon, "", "@CompCode", Trim(compcode))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node", MainCon, "", "@Node", Trim(Node_ID))
        ' With no active branch or counter the screen cannot form a bill number, so it closes
        ' instead of continuing.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty")
            Me.Close()
            Exit Sub
        End If
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Else
            MsgBox("CashCounter Empty")
            Me.Close()
            Exit Sub
        End If
        ' The timer only keeps the clock field current. PerformClick runs RadioNew_Click, so the
        ' screen opens in New mode with a number already previewed.
        SkTimer.Enabled = True
        RadioNew.PerformClick()
    End Sub

    ''' <summary>
    ''' Forms are matched by their Tag text and by Name, so a second instance of this screen, which
    ''' has the same Name, is not minimized either.
    ''' </summary>
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then frm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    ''' <summary>
    ''' TxtEstTime shows only the live clock and is not used in any save.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        TxtEstTime.Text = Now().ToLongTimeString
    End Sub

    ''' <summary>
    ''' Str is late-bound, so this works on any control that has a BackColor: 1 gives aqua while the
    ''' control has focus, 2 gives a light orange, and any other value, including 0 on Leave, gives
    ''' white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' EntMode 1 marks New mode. The show list is hidden so that a stray cell entry cannot reload
    ''' an old bill over the new one.
    ''' </summary>
    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        EntMode = 1
        MsfShow.Visible = False
        IntLineSet = 0
        TxtRemarks.Text = ""
        CmbParty.Text = ""
        LstAddress.Items.Clear()
        ' The working date, as the receipt takes it: the latest session date for ProjectCode 4.
        Dim RdAcc As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        ' Only a non-empty date is used. Without one the date picker keeps its previous value and
        ' a message is shown, but New still goes on.
        If RdAcc.Read = True AndAlso Trim(RdAcc("Dates") & "") <> "" Then
            DtpBillDate.Value = Format(RdAcc("Dates"), "dd/MMM/yyyy")
        Else
            MsgBox("Date Session Failed")
        End If
        RdAcc.Close()
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        ' The number shown is max(SuspRecNo)+1 and is a preview only. Save reads BControl again
        ' under a lock, so with two workstations the number actually saved, which is the one in
        ' the final message, can be different. For example, a stored 40 shows 41 here.
        TxtRecIssNo.Text = 0
        Dim rs As SqlDataReader = SKDATA("Select max(SuspRecNo) EstNo from BControl", TranCon)
        If rs.Read Then
            If rs!EstNo IsNot DBNull.Value Then TxtRecIssNo.Text = Val(rs!EstNo)
        End If
        If Not rs.IsClosed Then Call rs.Close()
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        ' The user is taken from the login form. A blank name stops New before cls runs and before
        ' focus moves to the metal list.
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        If Trim(lblUserName.Text) = "" Then MsgBox("Kindly Valid Login") : Exit Sub
        Call cls()
        CboMetal.Focus()
    End Sub

    ''' <summary>
    ''' Enter refreshes the smith list for the metal typed, even if the selection did not change,
    ''' and then moves on to the party.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Return Then
            CboMetal_SelectedIndexChanged(CboMetal, e)
            Me.CmbParty.Focus()
        End If
    End Sub

    ''' <summary>The smiths of the metal chosen (AcHeadMaster.Metals holds the metal's code).</summary>
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        ' Only the first letter of the metal name is matched, so "GOLD" looks up smiths whose
        ' Metals is "G". Save later stores the upper-cased form of the same letter as the metal of
        ' amount, old and conversion rows.
        Metals = Mid(Trim(CboMetal.Text), 1, 1)
        Me.CmbParty = SKFillCombo1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in(@Metals) Order By B.CusName", TranCon, "", 1, "@Metals", Metals)
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then TxtTDS.Focus()
    End Sub

    Private Sub TxtRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The smith's outstanding bills, as FrmDeliveryChallan, whose outstanding grid this screen
    ''' shares, fills them: it lists none.
    ''' </summary>
    Private Sub FillDetails(ByVal ViewTF As Boolean)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Totals of the three grids: the amount issued, the pure weight issued, and with a rate the
    ''' one turned into the other. SaveYN is set only when every line with a value names its
    ''' account, item or barcode.
    ''' </summary>
    Private Sub CalC()
        ' Every total is cleared first, so each call recomputes everything from the grids. When a
        ' line check fails, the fields are left partly summed and SaveYN keeps whatever the caller
        ' set.
        TxtIssueAmt.Text = "" : TxtIssuePureWt.Text = "" : TxtReceiptAmt.Text = "" : TxtReceiptPureWt.Text = "" : TxtCurAmt.Text = "" : TxtCurWt.Text = ""
        TxtWeights.Text = "" : TxtPureWeights.Text = "" : TxtAmounts.Text = ""
        Dim I As Integer
        With MsfAmount
            For I = 1 To .Rows.Count - 1
                ' Only lines with an amount above zero count. Such a line must carry an account
                ' code in column 5, which is hidden and filled from the account list; without it
                ' the method stops with the line number.
                If Val(.Item(I, 2) & "") > 0 Then
                    If Val(.Item(I, 5) & "") <= 0 Then MsgBox("Invalid A/c at Line " & I) : Exit Sub
                    TxtIssueAmt.Text = Format(Val(TxtIssueAmt.Text) + Val(.Item(I, 2) & ""), "0.00")
                End If
            Next
        End With
        With MsfSeperate
            For I = 1 To .Rows.Count - 1
                ' Old lines count by pure weight in column 6 and need the subproduct code in
                ' column 9. Their pure weight adds to the issue pure weight, and their amounts go
                ' only into TxtAmounts, not into the issue amount.
                If Val(.Item(I, 6) & "") > 0 Then
                    If Val(.Item(I, 9) & "") <= 0 Then MsgBox("Invalid Old at Line " & I) : Exit Sub
                    TxtWeights.Text = Format(Val(TxtWeights.Text) + Val(.Item(I, 2) & ""), "0.000")
                    TxtPureWeights.Text = Format(Val(TxtPureWeights.Text) + Val(.Item(I, 6) & ""), "0.000")
                    TxtAmounts.Text = Format(Val(TxtAmounts.Text) + Val(.Item(I, 12) & ""), "0.00")
                    TxtIssuePureWt.Text = Format(Val(TxtIssuePureWt.Text) + Val(.Item(I, 6) & ""), "0.000")
                End If
            Next
        End With
        With MsfTagNonTag
            For I = 1 To .Rows.Count - 1
                ' A barcode line counts if it has either a pure weight (column 9) or an amount
                ' (column 11). It must have a barcode and an item code, and it adds to both the
                ' issue weight and the issue amount.
                If Val(.Item(I, 9) & "") > 0 Or Val(.Item(I, 11) & "") > 0 Then
                    If Trim(.Item(I, 1) & "") = "" Then MsgBox("Invalid BarCode at Line " & I) : Exit Sub
                    If Val(Trim(.Item(I, 12) & "")) <= 0 Then MsgBox("Invalid ItemCode at Line " & I) : Exit Sub
                    TxtIssuePureWt.Text = Format(Val(TxtIssuePureWt.Text) + Val(.Item(I, 9) & ""), "0.000")
                    TxtIssueAmt.Text = Format(Val(TxtIssueAmt.Text) + Val(.Item(I, 11) & ""), "0.00")
                End If
            Next
        End With
        ' The rate is only read when it is positive, so there is never a division by zero. With no
        ' rate, the current fields simply copy the issue totals.
        If Val(TxtRate.Text) > 0 Then
            If UCase(Trim(CboConvertType.Text)) = "CASH TO WEIGHT" Then
                ' Example: an issue of 5000.00 with 2.000 pure at rate 5000 gives 5000/5000 =
                ' 1.000, so the current weight is 3.000. The quotient is rounded to three places
                ' before it is added, the same way Save computes ConvWt.
                TxtCurWt.Text = Format(Val(TxtIssuePureWt.Text) + Val(Format(Val(TxtIssueAmt.Text) / Val(TxtRate.Text), "0.000")), "0.000")
            Else
                ' Example: 2.000 pure at rate 5000 gives 10000.00, and with 5000.00 issued the
                ' current amount is 15000.00. The product is rounded to two places before it is
                ' added, as in Save's ConvAmt.
                TxtCurAmt.Text = Format(Val(TxtIssueAmt.Text) + Val(Format(Val(TxtIssuePureWt.Text) * Val(TxtRate.Text), "0.00")), "0.00")
            End If
        Else
            TxtCurWt.Text = TxtIssuePureWt.Text
            TxtCurAmt.Text = TxtIssueAmt.Text
        End If
        ' Reached only when no line check has exited, so SaveYN is True exactly when every valued
        ' line named its account, item or barcode.
        SaveYN = True
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' SaveYN is cleared first so that an early exit from CalC shows "Not Tally" instead of
        ' saving.
        SaveYN = False
        CalC()
        If SaveYN = True Then
            Save()
        Else
            MsgBox("Not Tally")
        End If
    End Sub

#Region "Lists"
    ''' <summary>The old metal items of the screen's metal, for the item column of the old grid.</summary>
    Private Sub MsfSeperate_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSeperate.MouseDoubleClick
        ' The list only opens from the item column. Row 0, the header, is treated as row 1, so the
        ' list is placed at 1*17+30 = 47; row 3 puts it at 81.
        If MsfSeperate.Col <> 1 Then Exit Sub
        With MsfSaProduct
            Dim i As Integer = Val(MsfSeperate.Row)
            If i = 0 Then i = 1
            .Top = (i * 17) + 30 : .Width = 550 : .Height = 225 : .Left = 15
            ' If the list is already showing, it is neither reloaded nor moved.
            If .Visible = True Then Exit Sub
            .Visible = True
            ' Purity comes through the chain SubProduct, Product, ProductGroup, StockGroup,
            ' StockType, and only active subproducts whose product belongs to the screen's metal
            ' are listed.
            Dim strSql As String = "Select 0 Sno,SubShName Item,SubProName Description,ProCode,(select top 1 Purity from StockType where StockTypeCode="
            strSql = strSql & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
            strSql = strSql & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))) Purity,SubCode,(Select Top 1 Category from Product where Procode=D.Procode) CategoryCode,"
            strSql = strSql & "(Select Top 1 MetalType from Product where Procode=D.Procode) MetalType From SubProduct D where isnull(Active,'')<>'N' and ProCode in(Select ProCode from Product where Metal=(select top 1 MetalCode from Metal where MetalName=@MetalName)) order by SubShName"
            Dim Da As New SqlDataAdapter(strSql, MainStr)
            Da.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            Dim ds As New DataSet
            Da.Fill(ds, "SKOldItems" & Node_ID)
            .DataSource = Nothing
            .DataSource = ds.Tables("SKOldItems" & Node_ID)
            ' Column 3 holds ProCode and is hidden. Column 0 is renumbered 1..n below so that the
            ' serial matches the row.
            .Cols(0).Width = 30 : .Cols(1).Width = 100 : .Cols(2).Width = 350 : .Cols(3).Visible = False
            .Refresh()
            For k As Integer = 1 To .Rows.Count - 1
                .Item(k, 0) = k
            Next
            CboSASubName.Focus()
        End With
    End Sub

    Private Sub MsfSaProduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSaProduct.Click
    End Sub

    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            With MsfSeperate
                ' Columns are copied by name from the list into the old grid's fixed positions:
                ' item 1, purity 5, ProCode 7, SubCode 9, category 10 and metal type 11. CalC and
                ' Save read these positions.
                .Item(.Row, 1) = MsfSaProduct.Item(MsfSaProduct.Row, "Item") & ""
                .Item(.Row, 5) = Format(Val(MsfSaProduct.Item(MsfSaProduct.Row, "Purity") & ""), "0.00")
                .Item(.Row, 7) = Val(MsfSaProduct.Item(MsfSaProduct.Row, "ProCode") & "")
                .Item(.Row, 9) = Val(MsfSaProduct.Item(MsfSaProduct.Row, "SubCode") & "")
                .Item(.Row, 10) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, "CategoryCode") & "")
                .Item(.Row, 11) = Trim(MsfSaProduct.Item(MsfSaProduct.Row, "MetalType") & "")
            End With
            ' The same Enter key is passed on to the old grid's own KeyDown handler before focus
            ' returns to it.
            MsfSeperate_KeyDown(MsfSeperate, e)
            MsfSeperate.Focus()
            MsfSaProduct.Visible = False
        End If
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible = True Then MsfSaProduct_KeyDown(MsfSaProduct, e)
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        SeekList(MsfSaProduct, CboSASubName.Text)
    End Sub

    ''' <summary>Moves a pick list to the first row whose name starts with the text typed.</summary>
    Private Sub SeekList(ByVal List As C1FlexGrid, ByVal Typed As String)
        ' An empty search text, or a hidden list, leaves the list where it is.
        If Trim(Typed) = "" Or List.Visible = False Then Exit Sub
        For i As Integer = 1 To List.Rows.Count - 1
            ' The comparison is a case-insensitive prefix match on column 1, so typing "go" stops
            ' at the first name starting "GO". If nothing matches, the current row does not move.
            If UCase(Typed) = UCase(Mid(Trim(List.Item(i, 1) & ""), 1, Len(Typed))) Then
                List.Row = i
                List.Col = 1
                Exit For
            End If
        Next
    End Sub

    ''' <summary>The cash and bank accounts, for the account column of the amount grid.</summary>
    Private Sub FillAc()
        ' Accounts are only chosen in column 1.
        If Me.MsfAmount.Col <> 1 Then Exit Sub
        With MsfSaAmount
            Dim j As Integer = Val(MsfAmount.Row)
            If j = 0 Then j = 1
            .Top = (j * 17) + 30 : .Width = 550 : .Height = 225 : .Left = 15
            ' A list that is already visible is left as it is and not refetched.
            If Not .Visible Then .Visible = True Else Exit Sub
            ' Only customers that have a live AcHeadMaster entry whose AcSubGroup starts with CASH
            ' or Bank are offered, so the amount lines can only name cash or bank accounts.
            Dim b As String = "Select 0 SNo,CusName Ledgers,'' Description,CusCode From Customer where CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y' AND (ISNULL(AcSubGroup,'') like 'CASH%' or ISNULL(AcSubGroup,'') like 'Bank%')) "
            b = b & " and isnull(de,'')<>'Y' order by CusName"
            Dim MsfDa As New SqlDataAdapter(b, MainStr)
            Dim MsfDs As New DataSet
            MsfDa.Fill(MsfDs, "SKSalProduct" & Node_ID)
            .DataSource = Nothing
            .DataSource = MsfDs.Tables("SKSalProduct" & Node_ID)
            .Cols.Item(0).Width = 40 : .Cols.Item(1).Width = 350 : .Cols.Item(2).Visible = False : .Cols.Item(3).Visible = False
            .Refresh()
            ' Column 0 is renumbered from 1, and the hidden column 3 keeps the CusCode that the
            ' Enter key copies into the amount grid.
            For r As Integer = 1 To .Rows.Count - 1
                .Item(r, 0) = r
            Next
        End With
        CboSaAmount.Focus()
    End Sub

    Private Sub MsfAmount_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfAmount.MouseDoubleClick
        If Me.MsfAmount.Col = 1 Then FillAc()
    End Sub

    ''' <summary>Enter moves along the line, and past the last column to a new line once it has an amount.</summary>
    Private Sub MsfAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfAmount.KeyDown
        With MsfAmount
            If e.KeyCode = Keys.Return Then
                ' In column 1, Enter opens the account list only while the line has no account
                ' code. Once a code is set, Enter falls through to move along the line.
                If .Col = 1 And Val(.Item(.Row, 5) & "") <= 0 Then
                    FillAc()
                ' Past column 4 (the cheque date), focus wraps to column 1 of the next line. A new
                ' line is added only from the last line, and only when that line has an amount, so
                ' blank lines do not pile up.
                ElseIf .Col >= 4 Then
                    If .Row = .Rows.Count - 1 And Val(.Item(.Row, 2) & "") > 0 Then .Rows.Count = .Rows.Count + 1
                    If .Row < .Rows.Count - 1 Then .Row = .Row + 1
                    .Col = 1
                Else
                    ' The amount is rounded to two places as focus leaves column 2, so 1500
                    ' becomes 1500.00.
                    If .Col = 2 Then .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.00")
                    .Col = .Col + 1
                End If
                .Focus()
                CalC()
            ElseIf e.KeyCode = Keys.Delete Then
                ' Delete removes the current line at once, without confirming, and the totals are
                ' recomputed.
                If .Row > 0 Then .Rows.Remove(.Row)
                CalC()
            ElseIf e.KeyCode = Keys.F3 Then
                ' F3 always adds a blank line and moves to it, even if the current line is empty.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                CalC()
            End If
        End With
    End Sub

    Private Sub MsfAmount_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfAmount.KeyPressEdit
    End Sub

    Private Sub CboSaAmount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSaAmount.Click
        MsfAmount_MouseDoubleClick(MsfAmount, TryCast(e, System.Windows.Forms.MouseEventArgs))
    End Sub

    Private Sub CboSaAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSaAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter picks the highlighted account while the list is open. Otherwise it jumps
            ' straight to the amount column.
            If MsfSaAmount.Visible Then
                MsfSaAmount_KeyDown(MsfSaAmount, e)
            Else
                Me.MsfAmount.Col = 2
                MsfAmount.Focus()
            End If
        ElseIf e.KeyCode = Keys.Down Then
            MsfSaAmount.Focus()
        End If
    End Sub

    Private Sub CboSaAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSaAmount.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            CboSaAmount_KeyDown(CboSaAmount, E1)
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            Exit Sub
        ElseIf MsfSaAmount.Visible = False Then
            Call FillAc()
        End If
    End Sub

    ''' <summary>
    ''' Typing moves the account list to the first name that starts with the text typed.
    ''' </summary>
    Private Sub CboSaAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSaAmount.TextChanged
        SeekList(MsfSaAmount, CboSaAmount.Text)
    End Sub

    Private Sub MsfSaAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaAmount.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaAmount.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' The account name goes into column 1 and its code into the hidden column 5, which
            ' CalC checks and Save passes as the other side of the pair.
            Me.MsfAmount.Item(MsfAmount.Row, 1) = Me.MsfSaAmount.Item(MsfSaAmount.Row, 1) & ""
            Me.MsfAmount.Item(MsfAmount.Row, 5) = Val(Me.MsfSaAmount.Item(MsfSaAmount.Row, 3) & "")
            Me.MsfAmount.Col = 2
            MsfAmount.Focus()
            MsfSaAmount.Visible = False
        End If
    End Sub
#End Region

#Region "Show"
    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        With MsfShow
            ' ViewShowTF stays False while the data source is replaced, so cell entries fired
            ' during the reload do not make FillDatas load a bill.
            ViewShowTF = False
            .Visible = True
            ' One row is listed per bill. Only the smith's issued rows (Flag D, RecIss I) are
            ' read, so the counter account's rows do not list the bill a second time.
            Dim SqlString As String = "Select RecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith" _
                        & ",BillNo BillNos,RDate,YearControl,Branch,RefNo,CusCode,"
            SqlString = SqlString & "(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=isnull(D.Metal,'')) MetalName,CashCounterCode From DPurchase D "
            SqlString = SqlString & " where isnull(de,'')<>'Y' and  Entrypoint='SMITH ISSUE' and RecIss='I' and Flag='D' "
            SqlString = SqlString & " Group By Metal,RecIssNo,BillNo,RDate,YearControl,Branch,RefNo,CusCode,CashCounterCode order by RDate Desc, RecIssNo Desc"
            Dim DtSet As New DataSet
            Dim Da As New SqlDataAdapter(SqlString, TranStr)
            Da.Fill(DtSet, "SKSMRecS" & Node_ID)
            .DataSource = Nothing
            .DataSource = DtSet.Tables("SKSMRecS" & Node_ID)
            .Cols(0).Width = 100
            .Cols(0).TextAlign = TextAlignEnum.LeftCenter
            .Cols(1).Width = 80
            .Cols(2).Width = 325
            ' The columns are BillNo, Dates, Smith, then BillNos, RDate, YearControl, Branch,
            ' RefNo and CusCode, which are hidden here, then MetalName and CashCounterCode, which
            ' stay visible. FillDatas and Save read the hidden ones by name.
            For c As Integer = 3 To 8
                .Cols(c).Visible = False
            Next
            .Refresh()
            ViewShowTF = True
            .Focus()
        End With
    End Sub

    ''' <summary>The issue chosen in the show list, line by line, into the three grids.</summary>
    Private Sub FillDatas()
        ' The screen is cleared before the readiness checks, so an empty list or a header row
        ' still leaves blank grids.
        cls()
        If Not ViewShowTF Then Exit Sub
        If MsfShow.Rows.Count <= 1 Or MsfShow.Row < 1 Then Exit Sub
        ' The party text is rebuilt as name, backtick, code, for example "NAME`12", so that Save's
        ' parse of the text after the backtick gives 12.
        CmbParty.Text = Trim(MsfShow(MsfShow.Row, "Smith") & "") & "`" & Val(Trim(MsfShow(MsfShow.Row, "CusCode") & ""))
        CboMetal.Text = Trim(MsfShow(MsfShow.Row, "MetalName") & "")
        DtpBillDate.Value = Format(MsfShow(MsfShow.Row, "RDate"), "dd/MMM/yyyy")
        TxtRecIssNo.Text = Val(MsfShow(MsfShow.Row, "BillNo") & "")
        ' All three queries share this filter and its parameters. Only Flag D rows are read, so
        ' each line appears once, from the smith's side, in IntLineSet order.
        Dim Bill As String = " and isnull(De,'')<>'Y' and Flag='D' and EntryPoint='SMITH ISSUE' and RefNo=@RefNo and BillNo=@BillNo and YearControl=@YearControl and RecIssNo=@RecIssNo order by IntLineSet"
        Dim BillValues() As Object = {"@RefNo", Val(MsfShow(MsfShow.Row, "RefNo") & ""), "@BillNo", Trim(MsfShow(MsfShow.Row, "BillNos") & ""), "@YearControl", Trim(MsfShow(MsfShow.Row, "YearControl") & ""), "@RecIssNo", Val(MsfShow(MsfShow.Row, "BillNo") & "")}
        ' CPAY rows refill the amount grid. The account name is looked up from AgainstCusCode,
        ' which goes back into the hidden column 5.
        Dim Dc As SqlDataReader = SKReader("Select (select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.AgainstCusCode) AcName,* from DPurchase D where BillType='CPAY'" & Bill, TranCon, BillValues)
        With MsfAmount
            .Rows.Count = 1
            Do While Dc.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(Dc("AcName") & "")
                .Item(.Row, 2) = Format(Val(Dc("Amount") & ""), "0.00")
                .Item(.Row, 3) = Trim(Dc("ChqNo") & "")
                If Trim(Dc("ChqDate") & "") <> "" Then .Item(.Row, 4) = Format(Dc("ChqDate"), "dd/MM/yyyy")
                .Item(.Row, 5) = Val(Dc("AgainstCusCode") & "")
            Loop
        End With
        Dc.Close()
        ' OLD rows refill the old grid, with the subproduct's short name in place of the item
        ' text.
        Dc = SKReader("Select (select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) AcName,* from DPurchase D where BillType='OLD'" & Bill, TranCon, BillValues)
        With MsfSeperate
            .Rows.Count = 1
            Do While Dc.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(Dc("AcName") & "")
                .Item(.Row, 2) = Format(Val(Dc("Weight") & ""), "0.000")
                .Item(.Row, 3) = Format(Val(Dc("LessWeight") & ""), "0.000")
                .Item(.Row, 4) = Format(Val(Dc("NetWeight") & ""), "0.000")
                .Item(.Row, 5) = Format(Val(Dc("Purity") & ""), "0.00")
                .Item(.Row, 6) = Format(Val(Dc("PureWeight") & ""), "0.000")
                .Item(.Row, 7) = Val(Dc("ProCode") & "")
                .Item(.Row, 8) = Val(Dc("Pieces") & "")
                .Item(.Row, 9) = Val(Dc("SubCode") & "")
                .Item(.Row, 10) = Trim(Dc("CategoryCode") & "")
                .Item(.Row, 11) = Trim(Dc("MetalType") & "")
                .Item(.Row, 12) = Format(Val(Dc("Amount") & ""), "0.00")
            Loop
        End With
        Dc.Close()
        ' BARC rows refill the barcode grid at the columns CalC and Save read. Conversion rows
        ' carry no BillType, so none of the three queries returns them.
        Dc = SKReader("Select (select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) AcName,* from DPurchase D where BillType='BARC'" & Bill, TranCon, BillValues)
        With MsfTagNonTag
            .Rows.Count = 1
            Do While Dc.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(Dc("TagID") & "")
                .Item(.Row, 3) = Trim(Dc("AcName") & "")
                .Item(.Row, 4) = Val(Dc("Pieces") & "")
                .Item(.Row, 5) = Format(Val(Dc("Weight") & ""), "0.000")
                .Item(.Row, 7) = Format(Val(Dc("NetWeight") & ""), "0.000")
                .Item(.Row, 8) = Format(Val(Dc("Purity") & ""), "0.00")
                .Item(.Row, 9) = Format(Val(Dc("PureWeight") & ""), "0.000")
                .Item(.Row, 10) = Format(Val(Dc("Rate") & ""), "0.00")
                .Item(.Row, 11) = Format(Val(Dc("Amount") & ""), "0.00")
                .Item(.Row, 12) = Val(Dc("SubCode") & "")
                .Item(.Row, 17) = Val(Dc("ProCode") & "")
                .Item(.Row, 18) = Trim(Dc("CategoryCode") & "")
                .Item(.Row, 19) = Val(Dc("AgainstCusCode") & "")
                .Item(.Row, 20) = Trim(Dc("Metal") & "")
            Loop
        End With
        Dc.Close()
        ' The totals are recomputed from the loaded lines.
        CalC()
    End Sub

    Private Sub MsfShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        FillDatas()
    End Sub

    ''' <summary>
    ''' A double click loads the bill and closes the list, leaving the bill on screen.
    ''' </summary>
    Private Sub MsfShow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.DoubleClick
        FillDatas()
        MsfShow.Visible = False
    End Sub

    Private Sub MsfShow_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnabledChanged
    End Sub

    Private Sub MsfShow_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        FillDatas()
    End Sub

    Private Sub MsfShow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        ' Escape and Enter only hide the list. The bill last loaded by a click or cell entry stays
        ' on screen.
        If e.KeyCode = Keys.Escape Then MsfShow.Visible = False : Exit Sub
        If e.KeyCode = Keys.Enter Then e.Handled = True : MsfShow.Visible = False : Exit Sub
        ' D runs the print handler for the bill shown in the list.
        If e.KeyCode = Keys.D Then cmdPrint_Click(cmdPrint, SKClick) : Exit Sub
    End Sub

    Private Sub MsfShow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfShow.KeyPress
        ' Every key press is swallowed, so typing never edits the list's cells.
        e.Handled = True
    End Sub
#End Region

#Region "Save"
    Private Sub Save()
        Dim I As Integer, K As Integer = 0
        ' In Show mode nothing can be written.
        If RadioShow.Checked = True Then
            MsgBox("This is Show Only")
            Exit Sub
        End If
        ' At least one of the current amount or current weight must be positive. These come from
        ' CalC, so an issue that has only a rate and no lines is refused.
        If Not (Val(TxtCurAmt.Text) > 0 Or Val(TxtCurWt.Text) > 0) Then
            MsgBox("No Record Found")
            Exit Sub
        End If
        ' The transfer account from the parameters is the other side of every old-metal line and
        ' of the conversion rows, so it must be set before anything is written.
        Dim TransferCode As Double = Val(conset.SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))
        If TransferCode = 0 Then
            MsgBox("Please Set DTRANSFERACCODE in ParamControl")
            Exit Sub
        End If
        ' The smith's code is the text after the backtick. With no backtick, InStr gives 0 and Mid
        ' returns the whole text, whose Val is normally 0, so the save is refused.
        Dim Smith As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        If Smith = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If
        If RadioModify.Checked = True Then
            If MsgBox("Do You Want Modify Changes", MsgBoxStyle.YesNo, "Jewel Desk") = MsgBoxResult.No Then MsgBox("No Record Changes") : Exit Sub
        ElseIf MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "Jewel Desk") = MsgBoxResult.No Then
            MsgBox("No Record Save")
            Exit Sub
        End If
        ' The date is cut to the day before it is compared, so the server's own day is accepted
        ' and only a later day is refused.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        If DtpBillDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpBillDate.Focus()
            Exit Sub
        End If
        ' The product, category, stock account and metal of each barcode line, as the receipt does.
        With MsfTagNonTag
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 11) & "") > 0 Or Val(.Item(I, 9) & "") > 0 Then
                    ' Before the transaction opens, each valued barcode line gets its ProCode,
                    ' category, the category's PurReturnCode and its metal code. The PurReturnCode
                    ' becomes the other side of that barcode's pair. If the SubCode is not found,
                    ' the line keeps whatever it held.
                    RsCategory = SKReader("Select ProCode,(Select top 1 Category from Product where ProCode=D.ProCode) Category,(Select top 1 PurReturnCode from Category where CategoryCode=(Select top 1 Category from Product where ProCode=D.ProCode)) PurAcCode,(Select top 1 Metal from Product where ProCode=D.ProCode) MetalCode from SubProduct D where subcode=@SubCode", MainCon, "@SubCode", Val(.Item(I, 12) & ""))
                    If RsCategory.Read Then
                        .Item(I, 17) = Val(RsCategory!ProCode & "")
                        .Item(I, 18) = Trim(RsCategory!Category & "")
                        .Item(I, 19) = Val(RsCategory!PurAcCode & "")
                        .Item(I, 20) = Trim(RsCategory!metalcode & "")
                    End If
                    RsCategory.Close()
                End If
            Next
        End With
        ' Both counters default to 1, so an empty or null BControl gives issue 1 and reference 1.
        Dim RETURNNO As Long = 1, OPENWEIGHT As Double = 1, YEARCODE1 As String = ""
        Dim Branch As Integer = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        ' From here on, any error jumps to ERR1. A save without errors also falls through to ERR1,
        ' where the empty Err.Description leads to the commit.
        On Error GoTo ERR1
        If TranCon.State <> ConnectionState.Closed Then TranCon.Close()
        TranCon.Open()
        TRANS = TranCon.BeginTransaction
        ' K is set only after the transaction has begun, so ERR1 rolls back only when there is a
        ' transaction to roll back.
        K = 1
        ' The counters are read inside TRANS with an update lock, so a second workstation saving
        ' at the same moment waits for this commit and takes the next numbers.
        Dim Rd As SqlDataReader = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (UPDLOCK)", TranCon, TRANS).ExecuteReader
        If Rd.Read Then
            ' For a new issue both counters move up by one. For example, SuspRecNo 40 and RefNo
            ' 900 give issue 41 and reference 901.
            If Not Rd.Item("SuspRecNo") Is DBNull.Value Then RETURNNO = Rd.Item("SuspRecNo") + 1
            If Not Rd.Item("RefNo") Is DBNull.Value Then OPENWEIGHT = Rd.Item("RefNo") + 1
            YEARCODE1 = Rd.Item("YearControl") & ""
        End If
        Rd.Close()
        ' This one command carries the bill's shared parameters. Modify's updates, the BControl
        ' update and the tag updates all run through it inside TRANS.
        MainForm.StrSqlT = New SqlCommand("", TranCon, TRANS)
        With MainForm.StrSqlT.Parameters
            .AddWithValue("@Remarks", Trim(TxtRemarks.Text))
            .AddWithValue("@CashCounter", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
            .AddWithValue("@BillNo", "")
            .AddWithValue("@RDate", Format(DtpBillDate.Value, "dd/MMM/yyyy"))
            .AddWithValue("@Updated", Now.ToString("dd/MMM/yyyy"))
            ' The time is stored as hour:minute:second without zero padding, so 9:05:07 is written
            ' as 9:5:7.
            .AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            .AddWithValue("@Staff", Val(lblUserCode.Text))
        End With
        ' Modify takes its numbers from the row selected in MsfShow, so that row must still point
        ' at the bill being modified.
        If RadioModify.Checked = True Then
            ' The issue keeps its numbers; its old lines are marked deleted and its barcodes taken back.
            OPENWEIGHT = MsfShow.Item(MsfShow.Row, "RefNo")
            RETURNNO = MsfShow.Item(MsfShow.Row, "BillNo")
            YEARCODE1 = Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "")
            MainForm.StrSqlT.Parameters("@BillNo").Value = Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")
            SKParams(MainForm.StrSqlT, "@RefNo", OPENWEIGHT, "@RecIssNo", RETURNNO)
            ' Every live SMITH ISSUE row of the bill is marked deleted with reason EDIT, on both
            ' sides and including conversion rows. The whole bill is then written again below with
            ' edi set to "Y".
            MainForm.StrSqlT.CommandText = "Update DPurchase set de='Y',DelReason='EDIT',Transfered='',DeDated=@Updated,DeTime=@UpTime,DeStaff=@Staff where BillNo=@BillNo and RefNo=@RefNo and RecIssNo=@RecIssNo and EntryPoint='SMITH ISSUE' and isnull(de,'')<>'Y'"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Tags issued under this bill are freed (IDate cleared, numbers zeroed) so that the
            ' rewrite below can mark them issued again, including any that were removed from the
            ' grid.
            MainForm.StrSqlT.CommandText = "Update [" & HOServer & "]." & STOCKDB & ".Dbo.Taged set IDate=Null,Transfered='',IRefNo=0,RecIssNo=0 where BillNo=@BillNo and IRefNo=@RefNo and RecIssNo=@RecIssNo and Itype='SI'"
            MainForm.StrSqlT.ExecuteNonQuery()
        Else
            SKParams(MainForm.StrSqlT, "@RefNo", OPENWEIGHT, "@RecIssNo", RETURNNO)
            MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspRecNo=@RecIssNo,RefNo=@RefNo"
            MainForm.StrSqlT.ExecuteNonQuery()
            ' The bill number is SI, the cash counter code, the issue number, a dash, the
            ' YearControl and the branch. For example, counter 3, issue 41, year control X and
            ' branch 2 give "SI341-X2".
            MainForm.StrSqlT.Parameters("@BillNo").Value = "SI" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RETURNNO) & "-" & YEARCODE1 & Branch
        End If
        ' Every row of the bill shares these columns.
        Dim Pm As SqlParameterCollection = MainForm.StrSqlT.Parameters
        ' Each row dictionary is built as a copy of Common and then Adds its own keys.
        ' Dictionary.Add throws on a repeated key, so a line must not list any of these columns in
        ' its From list.
        Dim Common As New Dictionary(Of String, Object) From {{"RDate", Pm("@RDate").Value}, {"BillDate", Pm("@RDate").Value}, {"BillNo", Pm("@BillNo").Value}, {"Remarks", Pm("@Remarks").Value},
            {"Node_Id", Node_ID}, {"CashCounterCode", Pm("@CashCounter").Value}, {"RefNo", OPENWEIGHT}, {"RecIssNo", RETURNNO}, {"YearControl", YEARCODE1}, {"Branch", Branch},
            {"updated", Pm("@Updated").Value}, {"uptime", Pm("@UpTime").Value}, {"edi", IIf(RadioModify.Checked, "Y", "N")}, {"de", "N"}, {"Projectcode", 4}, {"EntryPoint", "SMITH ISSUE"}}
        Dim Metal As String = UCase(Mid(Trim(CboMetal.Text), 1, 1))
        Dim Row As Dictionary(Of String, Object)
        ' Cash and cheques paid: the smith's side and the account's side.
        With MsfAmount
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 2) & "") > 0 And .Rows(I).Visible = True Then
                    ' Amount lines are written with purity 100 and no weight. Hidden lines are
                    ' skipped here, although CalC still counts them.
                    Row = New Dictionary(Of String, Object)(Common) From {{"Purity", 100}, {"Pieces", 0}, {"BillType", "CPAY"}, {"ChqNo", Trim(.Item(I, 3) & "")}, {"Weight", 0}, {"PureWeight", 0}, {"Rate", 0},
                        {"Amount", CDec(Format(Val(.Item(I, 2) & ""), "0.00"))}, {"TotalAmt", CDec(Format(Val(.Item(I, 2) & ""), "0.00"))}, {"metal", Metal}, {"IntLineSet", I}, {"TranType", "MF"}, {"TaxPer", 0}, {"Tax", 0}, {"ConvertString", ""}}
                    ' SKDateMachineNew checks the dd/mm/yyyy cheque date and leaves it in chkdate.
                    If SKDateMachineNew(Trim(.Item(I, 4) & "")) Then
                        Row("ChqDate") = CDate(chkdate)
                    End If
                    InsertPair(Smith, Val(.Item(I, 5) & ""), Row)
                End If
            Next
        End With
        ' A rate turns the amount into weight, or the weight into amount, against the transfer account.
        If Val(TxtRate.Text) > 0 Then
            ' The three conversion rows use the same figures as CalC. Cash to weight turns 6000.00
            ' at rate 6000 into 1.000, and weight to cash turns 1.500 pure at 6000 into 9000.00.
            Dim CashToWeight As Boolean = (UCase(Trim(CboConvertType.Text)) = "CASH TO WEIGHT")
            Dim ConvWt As Double = IIf(CashToWeight, Val(Format(Val(TxtIssueAmt.Text) / Val(TxtRate.Text), "0.000")), Val(TxtIssuePureWt.Text))
            Dim ConvAmt As Double = IIf(CashToWeight, Val(TxtIssueAmt.Text), Val(Format(Val(TxtIssuePureWt.Text) * Val(TxtRate.Text), "0.00")))
            Dim RecIss As String = IIf(CashToWeight, "I", "R")
            For Line As Integer = 1 To 3
                Row = New Dictionary(Of String, Object)(Common) From {{"CusCode", IIf(Line = 3, TransferCode, Smith)}, {"TranType", "MF"}, {"Weight", CDec(Format(IIf(Line = 1, 0, ConvWt), "0.000"))}, {"LessWeight", 0},
                    {"NetWeight", CDec(Format(IIf(Line = 1, 0, ConvWt), "0.000"))}, {"PureWeight", CDec(Format(IIf(Line = 1, 0, ConvWt), "0.000"))}, {"Rate", CDec(Format(Val(TxtRate.Text), "0.00"))},
                    {"Amount", CDec(Format(IIf(Line = 2, 0, ConvAmt), "0.00"))}, {"metal", Metal}, {"pcg", "G"}, {"Tax", 0}, {"ConvertString", "WR"}, {"RecIss", RecIss}, {"AdjFlag", "A"}, {"Flag", IIf(Line = 3, "P", "D")}}
                ' Remarks is already in Common, so it is replaced through the indexer; adding it
                ' in the From list would throw on the repeated key.
                Row("Remarks") = IIf(CashToWeight, "Cash To Weight", "Weight To Cash")
                SKInsertRow(New SqlCommand("", TranCon, TRANS), "DPurchase", Row)
            Next
        End If
        ' Barcodes issued: both sides, and the tag marked issued to the smith.
        SKParams(MainForm.StrSqlT, "@Branch", Branch, "@Smith", Smith, "@YearControl", YEARCODE1, "@Node", Trim(Node_ID))
        With MsfTagNonTag
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 9) & "") > 0 Or Val(.Item(I, 11) & "") > 0 Then
                    Row = New Dictionary(Of String, Object)(Common) From {{"TagID", Trim(.Item(I, 1) & "")}, {"ProCode", Val(.Item(I, 17) & "")}, {"SubCode", Val(.Item(I, 12) & "")}, {"Purity", CDec(Format(Val(.Item(I, 8) & ""), "0.00"))},
                        {"Pieces", CDec(Format(Val(.Item(I, 4) & ""), "0.0"))}, {"BillType", "BARC"}, {"Weight", CDec(Format(Val(.Item(I, 5) & ""), "0.000"))}, {"NetWeight", CDec(Format(Val(.Item(I, 7) & ""), "0.000"))},
                        {"PureWeight", CDec(Format(Val(.Item(I, 9) & ""), "0.000"))}, {"Rate", CDec(Format(Val(.Item(I, 10) & ""), "0.00"))}, {"Amount", CDec(Format(Val(.Item(I, 11) & ""), "0.00"))},
                        {"TotalAmt", CDec(Format(Val(.Item(I, 11) & ""), "0.00"))}, {"IntLineSet", I}, {"TranType", "MF"}, {"TaxPer", 0}, {"Metal", Trim(.Item(I, 20) & "")}, {"MetalType", "O"},
                        {"Categorycode", Trim(.Item(I, 18) & "")}, {"PurchaseCode", Val(.Item(I, 19) & "")}, {"Tax", 0}, {"ConvertString", "WC"}}
                    InsertPair(Smith, Val(.Item(I, 19) & ""), Row)
                    SKParams(MainForm.StrSqlT, "@TagID", Trim(.Item(I, 1) & ""), "@SubCode", Val(.Item(I, 12) & ""))
                    For Each Tbl As String In New String() {"Taged", "TagStone"}
                        ' Taged and TagStone rows are marked as issued to the smith only where
                        ' IDate is empty. A tag that already has an IDate is left unchanged, and
                        ' the save still goes on.
                        MainForm.StrSqlT.CommandText = "UpDate [" & HOServer & "]." & STOCKDB & ".Dbo." & Tbl & " Set Transfered='',BillNo=@BillNo,IBranch=@Branch,TCuscode=@Smith,IDate=@RDate,Itype='SI',RecIssNo=@RecIssNo,IYearControl=@YearControl,IRefNo=@RefNo,INode_Id=@Node,IUpDated=@Updated,IUpTime=@UpTime,IStaff=@Staff where TagID=@TagID and SubCode=@SubCode and isnull(Idate,'')=''"
                        MainForm.StrSqlT.ExecuteNonQuery()
                    Next
                    ' The line's TagID and SubCode are removed so that the next barcode line can
                    ' add them again on the shared command.
                    Pm.RemoveAt("@TagID") : Pm.RemoveAt("@SubCode")
                End If
            Next
        End With
        ' Old metal issued: the smith's side and the transfer account's side.
        With MsfSeperate
            For I = 1 To .Rows.Count - 1
                ' Old lines count by pure weight, and hidden lines are skipped. Their other side
                ' is always the transfer account, both as the pair's account and as PurchaseCode.
                If Val(.Item(I, 6) & "") > 0 And .Rows(I).Visible = True Then
                    Row = New Dictionary(Of String, Object)(Common) From {{"ProCode", Val(.Item(I, 7) & "")}, {"SubCode", Val(.Item(I, 9) & "")}, {"Purity", CDec(Format(Val(.Item(I, 5) & ""), "0.00"))}, {"Pieces", Val(.Item(I, 8) & "")},
                        {"Weight", CDec(Format(Val(.Item(I, 2) & ""), "0.000"))}, {"LessWeight", CDec(Format(Val(.Item(I, 3) & ""), "0.000"))}, {"NetWeight", CDec(Format(Val(.Item(I, 4) & ""), "0.000"))},
                        {"PureWeight", CDec(Format(Val(.Item(I, 6) & ""), "0.000"))}, {"BillType", "OLD"}, {"Rate", 0}, {"Amount", CDec(Format(Val(.Item(I, 12) & ""), "0.00"))}, {"TotalAmt", CDec(Format(Val(.Item(I, 12) & ""), "0.00"))},
                        {"IntLineSet", I}, {"TranType", "MF"}, {"TaxPer", 0}, {"Metal", Metal}, {"MetalType", Trim(.Item(I, 11) & "")}, {"Categorycode", Trim(.Item(I, 10) & "")}, {"PurchaseCode", TransferCode}, {"Tax", 0}, {"ConvertString", "WC"}}
                    InsertPair(Smith, TransferCode, Row)
                End If
            Next
        End With
' A normal run reaches this label as well as a failed one. Only a non-empty error description
' means failure.
ERR1:
        If Trim(Err.Description) <> "" Then
            MsgBox(Err.Description)
            ' The rollback undoes everything written so far, including the BControl counters, so a
            ' failed new issue does not use up its number.
            If K = 1 Then TRANS.Rollback()
            Err.Clear()
            Exit Sub
        End If
        ' All rows and tag updates become visible together here.
        TRANS.Commit()
        If RadioModify.Checked = True Then
            MsgBox("Modify Success")
            RadioNew.Checked = True
        Else
            MsgBox("Issue No : " & RETURNNO, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "Jewel Desk")
        End If
        ' Whether a bill was saved or modified, the screen returns to New with a fresh number
        ' preview.
        RadioNew_Click(RadioNew, SKClick)
    End Sub

    ''' <summary>
    ''' One line of the bill on both sides: the smith's (Flag D, issued) and the other account's
    ''' (Flag P, received), each naming the other. Row holds the line's own columns and the bill's.
    ''' </summary>
    Private Sub InsertPair(ByVal Smith As Double, ByVal Against As Double, ByVal Row As Dictionary(Of String, Object))
        ' Row is copied twice, so each side gets its own dictionary. Row must not contain CusCode,
        ' AgainstCusCode, Flag or RecIss, because Add would throw on the repeated key.
        SKInsertRow(New SqlCommand("", TranCon, TRANS), "DPurchase", New Dictionary(Of String, Object)(Row) From {{"CusCode", Smith}, {"AgainstCusCode", Against}, {"Flag", "D"}, {"RecIss", "I"}})
        ' Example: an amount line of 5000.00 from account 7 for smith 12 gives a row with CusCode
        ' 12, Against 7, Flag D, RecIss I, and a row with CusCode 7, Against 12, Flag P, RecIss R,
        ' both with the same amount and line number.
        SKInsertRow(New SqlCommand("", TranCon, TRANS), "DPurchase", New Dictionary(Of String, Object)(Row) From {{"CusCode", Against}, {"AgainstCusCode", Smith}, {"Flag", "P"}, {"RecIss", "R"}})
    End Sub
#End Region
End Class
