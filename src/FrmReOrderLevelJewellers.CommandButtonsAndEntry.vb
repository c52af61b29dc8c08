' Keeps the re-order levels in ReOrder and reports them against stock. Edit loads one saved level
' into the text boxes and sets EntMode 2 with EditRno, so the next Save updates that row.
' Otherwise Save inserts one row for every checked sub-product, size and branch. Report has Stocks
' rebuild the stock table, then reads each level with its stock sums and pivots the rows into
' MsfReport, one set of six columns per branch. Enter in the entry boxes walks a fixed focus order
' that ends on Save.
Imports System.Data.SqlClient
' The screen's buttons and entry handlers: the levels are saved into ReOrder as
' its list (FillDatas) and delete key (Msf_KeyDown) read them, and the report compares them with
' the stock that Stocks builds (SKTAGCHPLUSS1), in the layout its drill-down
' (MsfReport_MouseDoubleClick) reads: column 1 the sub-product, 6 the size, and for each branch
' six columns, the first headed by the branch code.
Partial Public Class FrmReOrderLevelJewellers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rno of the level loaded by Edit, or 0 when new levels are being entered; it is cleared only
    ''' after a save goes through.
    ''' </summary>
    Private EditRno As Integer

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FrameView.Visible = False
        ' True narrows the list to the sub-products, sizes and branches checked in the pickers.
        FillDatas(True)
        Msf.Focus()
    End Sub

    Private Sub cmdMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMain.Click
        FrameView.Visible = False
        FrameDetails.Visible = False
        LstStockGroup.Focus()
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        ' The button and the grid's Delete key share one delete path by sending a synthetic Delete
        ' key to the grid handler.
        Msf_KeyDown(Msf, New KeyEventArgs(Keys.Delete))
    End Sub

    ''' <summary>The level of the grid's row into the boxes; Save then changes that level.</summary>
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        With Msf
            ' Rows below 1 are no data row, and a row without a positive Rno has no saved level to
            ' change.
            If .Row < 1 OrElse Val(.Item(.Row, "Rno") & "") <= 0 Then MsgBox("Select a Level to Edit", MsgBoxStyle.Critical, "J.Smith") : Exit Sub
            EditRno = Val(.Item(.Row, "Rno") & "")
            TxtRange.Text = .Item(.Row, "Ranges") & "" : TxtFrWt.Text = .Item(.Row, "FromWeight") & "" : TxtToWt.Text = .Item(.Row, "ToWeight") & ""
            TxtMinPcs.Text = .Item(.Row, "MinPcs") & "" : TxtMaxPcs.Text = .Item(.Row, "MaxPcs") & ""
            TxtMinWt.Text = .Item(.Row, "MinWt") & "" : TxtMaxWt.Text = .Item(.Row, "MaxWt") & ""
            TxtMinAmt.Text = .Item(.Row, "MinAmt") & "" : TxtMaxAmt.Text = .Item(.Row, "MaxAmt") & ""
        End With
        ' Mode 2 makes Save run the update on EditRno and skip the sub-product and branch checks.
        ' Only the range, weights, pieces, weight and amount boxes are loaded here; Save writes
        ' every box as it stands.
        EntMode = 2
        TxtFrWt.Focus()
    End Sub

    ''' <summary>
    ''' Saves the level in the boxes for each checked sub-product, size (none: 0) and branch, or,
    ''' after Edit, changes the level edited.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' Val turns blank or non-numeric text into 0, so From 2 with To left blank gives 0 < 2 and
        ' is refused.
        If Val(TxtToWt.Text) < Val(TxtFrWt.Text) Then MsgBox("Invalid Weight Range", MsgBoxStyle.Critical, "J.Smith") : TxtToWt.Focus() : Exit Sub
        If Val(TxtMaxPcs.Text) < Val(TxtMinPcs.Text) Then MsgBox("Max Pieces Less than Min Pieces", MsgBoxStyle.Critical, "J.Smith") : TxtMaxPcs.Focus() : Exit Sub
        Dim Subs As String = String.Join(",", CheckedTexts(LstSubProduct, False)), Sizes As String = String.Join(",", CheckedTexts(LstSize, False))
        Dim Branches As String = String.Join(",", CheckedTexts(LstBranch, False))
        ' Both checks apply only to new levels, since an update writes into a row that already has
        ' its sub-product and branch.
        If EntMode <> 2 And (LstSubProduct.CheckedItems.Count = 0 Or Subs = "") Then MsgBox("Please Select Any SubProduct", MsgBoxStyle.Critical, "J.Smith") : LstSubProduct.Focus() : Exit Sub
        If EntMode <> 2 And (LstBranch.CheckedItems.Count = 0 Or Branches = "") Then MsgBox("Please Select Any Branch", MsgBoxStyle.Critical, "J.Smith") : LstBranch.Focus() : Exit Sub
        ' Figs and Boxes are parallel: Figs(I) names both the column and the parameter that
        ' Boxes(I) fills. A new field needs an entry in both arrays at the same index.
        Dim Figs As String() = {"Ranges", "FromWeight", "ToWeight", "MinPcs", "MaxPcs", "MinWt", "MaxWt", "MinAmt", "MaxAmt", "MinDPcs", "MaxDPcs", "MinDwt", "MaxDwt", "Smith"}
        Dim Boxes As TextBox() = {TxtRange, TxtFrWt, TxtToWt, TxtMinPcs, TxtMaxPcs, TxtMinWt, TxtMaxWt, TxtMinAmt, TxtMaxAmt, TxtMinDpcs, TxtMaxDPcs, TxtMinDWt, TxtMaxDWt, TxtSmith}
        Dim Cmd As SqlCommand = SKCommand("", MainCon)
        For I As Integer = 0 To Figs.Length - 1
            ' Val reads only the leading number, so "12kg" is stored as 12 and an empty box as 0.
            Cmd.Parameters.AddWithValue("@" & Figs(I), Val(Boxes(I).Text))
        Next
        Cmd.Parameters.AddWithValue("@Staff", Trim(frmSKSUNMAIN.lblusercode.Text))
        Cmd.Parameters.AddWithValue("@Time", Now.ToString("HH:mm:ss"))
        Cmd.Parameters.AddWithValue("@Rno", EditRno)
        ' These three parameters are created once; the insert loop only resets their values before
        ' each execute.
        Dim SubCode As SqlParameter = Cmd.Parameters.Add("@SubCode", SqlDbType.Int), SizeCode As SqlParameter = Cmd.Parameters.Add("@SizeCode", SqlDbType.Int), Branch As SqlParameter = Cmd.Parameters.Add("@Branch", SqlDbType.Int)
        Try
            If EntMode = 2 Then
                ' Builds "Ranges=@Ranges,FromWeight=@FromWeight,…" from Figs, and edi='Y' marks
                ' the row as edited.
                Cmd.CommandText = "update ReOrder set " & String.Join(",", Array.ConvertAll(Figs, Function(F) F & "=@" & F)) & ",edi='Y',updated=getdate(),uptime=@Time where Rno=@Rno"
                Cmd.ExecuteNonQuery()
            Else
                ' ProCode is looked up from SubProduct for each SubCode. de is set to '' so the
                ' row passes the de<>'Y' filters of the list and the report.
                Cmd.CommandText = "insert into ReOrder (SubCode,ProCode,SizeCode,Branch," & String.Join(",", Figs) & ",de,updated,uptime) select @SubCode,(select top 1 Procode from SubProduct where SubCode=@SubCode),@SizeCode,@Branch,@" & String.Join(",@", Figs) & ",'',getdate(),@Time"
                For Each S As String In Split(Subs, ",")
                    ' With no size checked each level is saved once with SizeCode 0: two
                    ' sub-products, no size and three branches give six rows.
                    For Each Z As String In Split(IIf(Sizes = "", "0", Sizes), ",")
                        For Each B As String In Split(Branches, ",")
                            SubCode.Value = Val(S) : SizeCode.Value = Val(Z) : Branch.Value = Val(B)
                            Cmd.ExecuteNonQuery()
                        Next
                    Next
                Next
            End If
        Catch ex As SqlException
            ' Nothing is reset here, so the boxes, EntMode and EditRno stay as they are for
            ' another Save.
            MsgBox("Fail Kindly Retry") : Exit Sub
        End Try
        ' Back to insert mode. cls clears the level boxes and the next line clears the weights,
        ' range and smith.
        EntMode = 1 : EditRno = 0
        cls()
        TxtFrWt.Text = "" : TxtToWt.Text = "" : TxtRange.Text = "" : TxtSmith.Text = ""
        FillDatas(True)
        TxtFrWt.Focus()
    End Sub

    ''' <summary>
    ''' The levels of the checked sub-products, sizes and branches against the stock held at the
    ''' To date: per level row and branch the minimum and maximum pieces, the pieces, weight and
    ''' value in stock within the level's weight range (a range to 0 takes every weight), and the
    ''' pieces to order, up to the maximum when the stock is under the minimum.
    ''' </summary>
    Private Sub CmdReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdReport.Click
        ' Stocks takes its filter as SQL text alone: the codes go in as numbers.
        Dim Codes As Func(Of ListView, String, String) = Function(Lst, Head) IIf(CheckedTexts(Lst, False).Count = 0, "", Head & String.Join(",", CheckedTexts(Lst, False).ConvertAll(Function(C) Val(C))) & ") ")
        ' Stocks gets only the sub-product and branch filters, so its table holds every size. Size
        ' is matched per level in StockOf when ChkSize is ticked.
        Stocks(Codes(LstSubProduct, " and T.SubCode in(") & Codes(LstBranch, " and isnull(T.Branch,0) in("))
        Dim M As String = MAINDB & ".Dbo."
        ' Template for one stock sum: {0} is the stock column summed and {1} its alias. Without
        ' ChkSize, a level counts every size of its sub-product in its branch. BETWEEN is
        ' inclusive, so a 5.000 tag counts in a 2.000–5.000 level.
        Dim StockOf As String = "(select sum(T.{0}) from SKTAGCHPLUSS1" & Trim(Node_ID) & " T where T.SubCode=L.SubCode and isnull(T.Branch,0)=L.Branch" & IIf(ChkSize.Checked, " and isnull(T.SizeCode,0)=isnull(L.SizeCode,0)", "") &
            " and (isnull(L.ToWeight,0)=0 or T.GrsWeight between L.FromWeight and L.ToWeight)) {1},"
        ' Levels that share sub-product, size, weight range and branch fall into one group, and
        ' their pieces add up: minimums of 2 and 3 report as 5.
        Dim Str As String = "select L.SubCode,isnull(L.SizeCode,0) SizeCode,isnull(L.FromWeight,0) FromWeight,isnull(L.ToWeight,0) ToWeight,L.Branch,sum(isnull(L.MinPcs,0)) MinPcs,sum(isnull(L.MaxPcs,0)) MaxPcs," &
            String.Format(StockOf, "Pieces", "StockPcs") & String.Format(StockOf, "GrsWeight", "StockWt") & String.Format(StockOf, "RateID", "StockAmt")
        ' The master tables and ReOrder are qualified with MAINDB because the query runs on the
        ' RepTranStr connection, where the unqualified stock table is resolved.
        Str &= "(select top 1 ProductGroup from " & M & "ProductGroup where ProductGroupCode=(select top 1 ProductGroupCode from " & M & "Product where Procode=(select top 1 Procode from " & M & "SubProduct where SubCode=L.SubCode))) ProductGroup," &
            "(select top 1 SubProName from " & M & "SubProduct where SubCode=L.SubCode) SubProductName,(select top 1 SizeName from " & M & "SizeMaster where SizeCode=L.SizeCode) SizeName," &
            "(select top 1 Branch from " & M & "Branch where BranchCode=L.Branch) BranchName from " & M & "ReOrder L where isnull(L.de,'')<>'Y'"
        Dim Values As New List(Of Object)
        ' CheckedIn gathers the checked values into Values, which SKParams binds to the command
        ' when the adapter is built.
        Str &= CheckedIn(Values, "Sub", LstSubProduct, " and L.SubCode in(", ") ") & CheckedIn(Values, "Size", LstSize, " and isnull(L.SizeCode,0) in(", ") ") & CheckedIn(Values, "Branch", LstBranch, " and isnull(L.Branch,0) in(", ") ")
        ' Ordering by L.Branch adds each branch's column set in ascending branch code.
        Str &= " group by L.SubCode,isnull(L.SizeCode,0),isnull(L.FromWeight,0),isnull(L.ToWeight,0),L.Branch,L.SizeCode,L.FromWeight,L.ToWeight order by L.Branch,ProductGroup,SubProductName,FromWeight"
        Dim Levels As New DataTable
        Using RepCon As New SqlConnection(RepTranStr)
            Call New SqlDataAdapter(SKParams(New SqlCommand(Str, RepCon), Values.ToArray())).Fill(Levels)
        End Using
        ' The seven fixed columns put the first branch's MIN at index 7, which the visibility loop
        ' below counts from.
        Dim Dt As New DataTable("SKROLREP" & Node_ID)
        For Each C As String In {"Sno", "SubCode", "ProductGroup", "SubProductName", "Weight", "SizeName", "SizeCode"}
            Dt.Columns.Add(C, IIf(C = "Sno" Or C = "SubCode" Or C = "SizeCode", GetType(Integer), GetType(String)))
        Next
        Dim Heads As String() = {"MIN", "MAX", "STOCK", "WEIGHT", "AMOUNT", "ORDER"}
        Dim Rows As New Dictionary(Of String, DataRow)
        For Each L As DataRow In Levels.Rows
            Dim B As Integer = L("Branch")
            ' A branch seen for the first time gets six columns. MIN is headed "code name MIN" and
            ' the rest "MAX code", "STOCK code" and so on, so a name is never needed to find them.
            If Not Dt.Columns.Contains(B & " " & Trim(L("BranchName") & "") & " MIN") Then
                For Each H As String In Heads
                    Dt.Columns.Add(IIf(H = "MIN", B & " " & Trim(L("BranchName") & "") & " MIN", H & " " & B), GetType(Double))
                Next
            End If
            ' Levels with the same sub-product, size and weight range share one report row across
            ' branches. Sub-product 12, size 0, 2–5 in branches 1 and 3 fills both branches'
            ' columns of one row.
            Dim Key As String = L("SubCode") & "|" & L("SizeCode") & "|" & L("FromWeight") & "|" & L("ToWeight")
            If Not Rows.ContainsKey(Key) Then
                Dim Nr As DataRow = Dt.NewRow
                ' Sno is counted before the row is added to Rows, so rows are numbered 1, 2, 3 in
                ' order of first appearance.
                Nr("Sno") = Rows.Count + 1 : Nr("SubCode") = L("SubCode") : Nr("SizeCode") = L("SizeCode")
                Nr("ProductGroup") = L("ProductGroup") & "" : Nr("SubProductName") = L("SubProductName") & "" : Nr("SizeName") = L("SizeName") & ""
                Nr("Weight") = Format(Val(L("FromWeight") & ""), "0.000") & " - " & Format(Val(L("ToWeight") & ""), "0.000")
                Dt.Rows.Add(Nr) : Rows.Add(Key, Nr)
            End If
            Dim Stock As Double = Val(L("StockPcs") & "")
            ' Col is the branch's MIN column; its five companions follow at Col+1 to Col+5 in the
            ' order of Heads.
            Dim Col As Integer = Dt.Columns.IndexOf(B & " " & Trim(L("BranchName") & "") & " MIN")
            ' ORDER is MaxPcs minus stock only when stock is under MinPcs: min 5, max 10, stock 3
            ' gives 7, and stock 5 gives 0. Cells of a branch with no level for a row stay empty.
            Dim Figs As Double() = {Val(L("MinPcs") & ""), Val(L("MaxPcs") & ""), Stock, Val(L("StockWt") & ""), Val(L("StockAmt") & ""), IIf(Stock < Val(L("MinPcs") & ""), Val(L("MaxPcs") & "") - Stock, 0)}
            For I As Integer = 0 To 5
                Rows(Key)(Col + I) = Figs(I)
            Next
        Next
        FrameDetails.Visible = False
        With FrameView
            .Visible = True : .BringToFront()
            .Width = Me.Width - 10 : .Height = Me.Height - 40 : .Top = 0 : .Left = 0
        End With
        With MsfReport
            .DataSource = Nothing
            .DataSource = Dt
            ' The sub-product and size codes are hidden but stay in the grid for the drill-down to
            ' read.
            .Cols(1).Visible = False : .Cols(6).Visible = False
            ' With none of MIN PCS, MAX PCS, STOCK and ORDER ticked every column shows.
            Dim All As Boolean = Not (ChkMinPcs.Checked Or ChkMaxPcs.Checked Or ChkStock.Checked Or ChkOrder.Checked)
            ' (C − 7) Mod 6 gives a column's place in its branch set. For C = 16 it is 3, and
            ' Choose then picks its fourth flag, so WEIGHT follows ChkStock like STOCK and AMOUNT.
            For C As Integer = 7 To .Cols.Count - 1
                .Cols(C).Visible = All Or Choose((C - 7) Mod 6 + 1, ChkMinPcs.Checked, ChkMaxPcs.Checked, ChkStock.Checked, ChkStock.Checked, ChkStock.Checked, ChkOrder.Checked)
            Next
            .Focus()
        End With
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' When this holds, End stops the whole application at once, without running the forms'
        ' closing events.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub LstProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The products of the checked groups, as F1 on the product list fills them.
            LstProduct_KeyDown(LstProduct, New KeyEventArgs(Keys.F1))
            LstProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refreshes the groups by running the stock-group list's Enter handling.
            LstStockGroup_KeyDown(LstStockGroup, New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    Private Sub LstSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            LstTagType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 here runs the product list's Enter handling.
            LstProduct_KeyDown(LstProduct, New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    Private Sub LstTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstTagType.KeyDown
        If e.KeyCode = Keys.Enter Then LstBranch.Focus()
    End Sub

    Private Sub LstTagType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Each entry control turns aqua (1) on focus and back to white (0) on leaving.
    ''' </summary>
    Private Sub Entry_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Enter, LstBranch.Enter, LstProductGroup.Enter, LstSubProduct.Enter, LstTagType.Enter, TxtFrWt.Enter, TxtToWt.Enter, TxtRange.Enter, TxtMinPcs.Enter, TxtMaxPcs.Enter, TxtMinWt.Enter, TxtMaxWt.Enter, TxtMinAmt.Enter, TxtMaxAmt.Enter, TxtMinDpcs.Enter, TxtMaxDPcs.Enter, TxtMinDWt.Enter, TxtMaxDWt.Enter, TxtSmith.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Entry_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Leave, LstBranch.Leave, LstProductGroup.Leave, LstSubProduct.Leave, LstTagType.Leave, TxtFrWt.Leave, TxtToWt.Leave, TxtRange.Leave, TxtMinPcs.Leave, TxtMaxPcs.Leave, TxtMinWt.Leave, TxtMaxWt.Leave, TxtMinAmt.Leave, TxtMaxAmt.Leave, TxtMinDpcs.Leave, TxtMaxDPcs.Leave, TxtMinDWt.Leave, TxtMaxDWt.Leave, TxtSmith.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter moves on: the weights, range and levels in turn, then the smith, due date and Save.</summary>
    Private Sub Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrWt.KeyDown, TxtToWt.KeyDown, TxtRange.KeyDown, TxtMinPcs.KeyDown, TxtMaxPcs.KeyDown, TxtMinWt.KeyDown, TxtMaxWt.KeyDown, TxtMinAmt.KeyDown, TxtMaxAmt.KeyDown, TxtMinDpcs.KeyDown, TxtMaxDPcs.KeyDown, TxtMinDWt.KeyDown, TxtMaxDWt.KeyDown, TxtSmith.KeyDown, DtpDueDate.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim Order As Control() = {TxtFrWt, TxtToWt, TxtRange, TxtMinPcs, TxtMaxPcs, TxtMinWt, TxtMaxWt, TxtMinAmt, TxtMaxAmt, TxtMinDpcs, TxtMaxDPcs, TxtMinDWt, TxtMaxDWt, TxtSmith, DtpDueDate, CmdSave}
        ' CmdSave is last and never a sender, so the +1 stays in range, and the due date moves on
        ' to Save.
        Order(Array.IndexOf(Order, sender) + 1).Focus()
    End Sub

    Private Sub TxtWeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.TextChanged, TxtMaxWt.TextChanged
    End Sub
End Class
