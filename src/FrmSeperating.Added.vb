' Drives a separating entry from start to save. Loading the form fills the metal, branch and cash
' counter lists for this machine's Node_ID, starts the clock and clicks New. Choosing a metal
' reloads the source grids through cls. Calc sums the grids into the read-only total boxes. Save
' does not re-sum the source grids for the Melting summary: it reads those boxes, together with
' the kept and transferred grids, the chosen source rows and the tag grid. It takes the next
' SeperateNo and RefNo from BControl and writes everything in one transaction under On Error. It
' commits only when no error was raised, then resets the form by clicking New.
Imports System.Data.SqlClient
' More members of FrmSeperating: the start (lists filled, the grids
' loaded through cls once the form is loaded), the metal's handlers, the read-only totals, the
' totals themselves (Calc) and the save, as its sibling FrmAssembling has them. Separating takes
' the old metal bought in sales bills, sales returns, other issues and part-sold tags, and parts it
' into items kept (MsfSeperate) or transferred (MsfTransfer); the rest is meltable. The save writes
' what the screen's show, modify and delete, the melting screen and the melting report, and the
' assembling screen read: Melting rows of EntryPoint 'SEPERATING', Flag 'MELT' (issued to melting
' per source, RecIss 'I'; kept, transferred and metal difference received back, RecIss 'R'), the
' kept and transferred lines in MeltingTrans (BType 'SEP' and 'TRA'), the part-sold tags in
' LotTrans (BType 'PTS'), and the source bills marked melted (MelNo, MelRefNo), under SeperateNo.
Partial Public Class FrmSeperating
    Inherits System.Windows.Forms.Form

    Private Sub FrmSeperating_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        ' Only the branch of the cash counter registered for this Node_ID is listed, and inactive
        ' branches and counters are left out.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id=@Node and isnull(active,'')<>'N')", MainCon, "", "@Node", Trim(Node_ID))
        ' The machine's own branch is tagged Sno 0 and every other active branch Sno 1, so
        ' ordering by Sno puts the own branch first, and the default selection below picks it.
        CboBranchS = SKFillCombo(CboBranchS, "select Branch Name,BranchCode Code,0 Sno from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id=@Node and isnull(active,'')<>'N') union " & _
         "select Branch Name,BranchCode Code,1 Sno from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode not in(select branchcode from cashcounter where node_id=@Node and isnull(active,'')<>'N') Order by Sno", MainCon, "", "@Node", Trim(Node_ID))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node", MainCon, "", "@Node", Trim(Node_ID))
        ' Each box defaults to its first item when it has any; an empty list leaves the text
        ' blank, and Save then parses that as branch 0.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        If CboBranchS.Items.Count > 0 Then CboBranchS.Text = CboBranchS.Items(0)
        ' FormLoaded is set before RadioNew is clicked, so the new-entry setup runs only after
        ' every list above has been filled.
        FormLoaded = True
        ' The timer keeps TxtEstTime showing the current time on each tick.
        SkTimer.Enabled = True
        RadioNew.PerformClick()
    End Sub

    Private Sub FrmSeperating_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Str is typed Object, so BackColor is set through late binding, and any control with a
    ''' BackColor property can be passed. Pattern 1 gives aqua, 2 gives a light orange, and anything
    ''' else gives white, as used on leave.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        ' Enter reloads the source grids for the chosen metal, then puts focus on the purchase
        ' grid.
        If e.KeyCode = Keys.Enter Then
            Call cls()
            MsfPu.Focus()
        End If
    End Sub

    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>The old metal of the metal chosen is listed again.</summary>
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        Call cls()
    End Sub

    ' The totals are worked out, not typed.
    Private Sub Totals_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMeltable.KeyDown, TxtOldWeight.KeyDown, TxtTotalP.KeyDown, TxtTotalSR.KeyDown, TxtTotalSepGrsWt.KeyDown, TxtTotalSepNetWt.KeyDown, TxtTotalSepPureWt.KeyDown, TxtTotalSepStnWt.KeyDown
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Setting Handled in KeyDown does not stop the typed character from arriving, so KeyPress is
    ''' swallowed too. Together the two handlers keep these boxes holding only what Calc writes.
    ''' </summary>
    Private Sub Totals_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMeltable.KeyPress, TxtOldWeight.KeyPress, TxtTotalP.KeyPress, TxtTotalSR.KeyPress, TxtTotalSepGrsWt.KeyPress, TxtTotalSepNetWt.KeyPress, TxtTotalSepPureWt.KeyPress, TxtTotalSepStnWt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtOldWeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOldWeight.TextChanged
    End Sub

    ''' <summary>
    ''' The totals of the lines chosen ("Y") in the source grids, of the kept and transferred lines,
    ''' the old metal in all, and what is left to melt.
    ''' </summary>
    Private Sub Calc()
        ' Sum adds column Col over rows 1 onward, since row 0 is the header. When Chosen is set,
        ' only rows whose Sele is Y, ignoring case and spaces, are counted. Blank or non-numeric
        ' cells add 0 through Val. Col may be a column name or an index.
        Dim Sum As Func(Of C1.Win.C1FlexGrid.C1FlexGrid, Object, Boolean, Double) = _
            Function(Grid, Col, Chosen)
                Dim Total As Double = 0
                For R As Integer = 1 To Grid.Rows.Count - 1
                    If Not Chosen OrElse UCase(Trim(Grid.Item(R, "Sele") & "")) = "Y" Then Total += Val(Grid.Item(R, Col) & "")
                Next
                Return Total
            End Function
        TxtTotalP.Text = Format(Sum(MsfPu, "Weight", True), "0.000")
        TxtTotalPAmount.Text = Format(Sum(MsfPu, "Amount", True), "0.00")
        TxtTotalSR.Text = Format(Sum(MsfSR, "Weight", True), "0.000")
        TxtTotalSRAmount.Text = Format(Sum(MsfSR, "Amount", True), "0.00")
        ' Piece counts are assigned without formatting, so 3 pieces show as 3, not 3.000.
        TxtTotalSRPcs.Text = Sum(MsfSR, "Qty", True)
        TxtTotalOI.Text = Format(Sum(MsfOI, "Weight", True), "0.000")
        TxtTotalOIAmount.Text = Format(Sum(MsfOI, "Amount", True), "0.00")
        ' Tag totals are read only when MsfTaged has the tag layout: more than five columns and
        ' Sele as the header of column 1. Otherwise both boxes are blanked and count as 0 in the
        ' old weight below.
        If MsfTaged.Cols.Count > 5 AndAlso MsfTaged.Rows.Count > 0 AndAlso Trim(MsfTaged.Item(0, 1) & "") = "Sele" Then
            TxtTagWt.Text = Format(Sum(MsfTaged, "GrossWt", True), "0.000")
            TxtTagQty.Text = Sum(MsfTaged, "Qty", True)
        Else
            TxtTagWt.Text = "" : TxtTagQty.Text = ""
        End If
        ' The kept and transferred grids are read by position, counting every row: 2 is gross
        ' weight, 3 stone, 4 net, 6 pure weight, 8 pieces and 10 amount. Save reads these same
        ' positions.
        TxtTotalSepGrsWt.Text = Format(Sum(MsfSeperate, 2, False), "0.000")
        TxtTotalSepStnWt.Text = Format(Sum(MsfSeperate, 3, False), "0.000")
        TxtTotalSepNetWt.Text = Format(Sum(MsfSeperate, 4, False), "0.000")
        TxtTotalSepPureWt.Text = Format(Sum(MsfSeperate, 6, False), "0.000")
        TxtTotalSepPcs.Text = Sum(MsfSeperate, 8, False)
        TxtSeperatedAmount.Text = Format(Sum(MsfSeperate, 10, False), "0.00")
        TxtTotalTransferGrsWt.Text = Format(Sum(MsfTransfer, 2, False), "0.000")
        TxtTotalTransferStnWt.Text = Format(Sum(MsfTransfer, 3, False), "0.000")
        TxtTotalTransferNetWt.Text = Format(Sum(MsfTransfer, 4, False), "0.000")
        TxtTotalTransferPureWt.Text = Format(Sum(MsfTransfer, 6, False), "0.000")
        TxtTotalTransferPcs.Text = Sum(MsfTransfer, 8, False)
        TxtTotalTransferAmount.Text = Format(Sum(MsfTransfer, 10, False), "0.00")
        TxtSeperated.Text = Format(Val(TxtTotalSepGrsWt.Text) + Val(TxtTotalTransferGrsWt.Text), "0.000")
        ' Old weight is the sum of chosen purchases, chosen tags, chosen sales returns, chosen
        ' other issues and the typed others weight.
        TxtOldWeight.Text = Format(Val(TxtTotalP.Text) + Val(TxtTagWt.Text) + Val(TxtTotalSR.Text) + Val(TxtTotalOI.Text) + Val(TxtOthers.Text), "0.000")
        TxtOldAmount.Text = Format(Val(TxtTotalPAmount.Text) + Val(TxtTotalSRAmount.Text) + Val(TxtTotalOIAmount.Text) + Val(TxtOthersAmount.Text), "0.00")
        ' Meltable is what is left after the kept and transferred gross weights. For example, an
        ' old weight of 25.500 (purchase 20 plus return 5.5), with 8 kept and 2 transferred, gives
        ' 15.500. Save refuses a negative result.
        TxtMeltable.Text = Format(Val(TxtOldWeight.Text) - Val(Val(TxtTotalSepGrsWt.Text) + Val(TxtTotalTransferGrsWt.Text)), "0.000")
        TxtMeltableAmount.Text = Format(Val(TxtOldAmount.Text) - Val(Val(TxtSeperatedAmount.Text) + Val(TxtTotalTransferAmount.Text)), "0.00")
    End Sub

#Region "Save"
    Private Sub Save()
        ' The guards run in order: only new mode saves, some old metal must be present, and the
        ' kept plus transferred weight must not exceed it.
        If RadioNew.Checked = False Then MsgBox("Not Allow Edit") : Exit Sub
        If Val(TxtOldWeight.Text) <= 0 Then MsgBox("No Record Found") : Exit Sub
        If Val(TxtMeltable.Text) < 0 Then MsgBox("Weight Exceed") : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "A.Ramesh") = MsgBoxResult.No Then MsgBox("No Record Save") : Exit Sub
        ' Both numbers default to 1 when BControl has no row or holds a null; otherwise each is
        ' the stored number plus one.
        Dim SepNo As Long = 1, RefNo As Double = 1, YrCont As String = ""
        ' The branch code is the text after the backtick, so "Main`3" gives 3. With no backtick,
        ' InStr returns 0, Mid keeps the whole text, and Val of a plain name gives 0.
        Dim Branch As Integer = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        Dim IssBranch As Integer = Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1)))
        Dim I As Integer = 0
        Dim Connect As SqlConnection = Nothing
        ' Any runtime error jumps to ErrSave. The normal path also falls through to that label,
        ' where an empty Err.Description means success and leads to the commit.
        On Error GoTo ErrSave
        ' The counters are read on MainCon from BControl in TRANDB, before the transaction exists.
        Dim Rd As SqlDataReader = SKDATA("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        If Rd.Read Then
            If Not IsDBNull(Rd.Item("SeperateNo")) Then SepNo = Val(Rd.Item("SeperateNo")) + 1
            If Not IsDBNull(Rd.Item("RefNo")) Then RefNo = Val(Rd.Item("RefNo")) + 1
            YrCont = Rd.Item("YearControl") & ""
        End If
        Rd.Close()
        Connect = New SqlConnection(TranStr)
        Connect.Open()
        TRANS = Connect.BeginTransaction
        I = 1
        ' The new numbers are written inside the transaction, so a rollback leaves BControl on the
        ' old numbers.
        Dim Cmd As New SqlCommand("Update Bcontrol set SeperateNo=@SepNo,RefNo=@RefNo", Connect, TRANS)
        Cmd.Parameters.AddWithValue("@SepNo", SepNo)
        Cmd.Parameters.AddWithValue("@RefNo", RefNo)
        Cmd.ExecuteNonQuery()
        ' The bill number joins SP, the counter code after the backtick, SepNo, a dash, YrCont and
        ' the branch; for example, counter "Cash`2", SepNo 15, YrCont "X" and branch 3 give
        ' SP215-X3.
        Dim BillNo As String = "SP" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & SepNo & "-" & YrCont & Branch
        Dim RDate As String = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        ' Bill holds the columns shared by every Melting and MeltingTrans row, and each row starts
        ' as a copy of it. The time parts are not zero-padded.
        Dim Bill As New Dictionary(Of String, Object) From {{"de", "N"}, {"EntryPoint", "SEPERATING"}, {"Flag", "MELT"}, {"BillNo", BillNo}, {"RecIssNo", SepNo}, {"RefNo", RefNo},
            {"YearControl", YrCont}, {"Branch", Branch}, {"IssBranch", IssBranch}, {"Metal", MetalCode}, {"RDate", RDate}, {"BillDate", RDate},
            {"updated", Now.ToString("dd/MMM/yyyy")}, {"uptime", Now.Hour & ":" & Now.Minute & ":" & Now.Second}}
        Dim V As Dictionary(Of String, Object)
        ' The old metal by source, issued to melting, and what comes back from it.
        Dim Parts(,) As String = {{"PU", "I", TxtTotalP.Text, TxtTotalPAmount.Text}, {"SR", "I", TxtTotalSR.Text, TxtTotalSRAmount.Text}, {"OI", "I", TxtTotalOI.Text, TxtTotalOIAmount.Text}, _
            {"TAG", "I", TxtTagWt.Text, TxtTagAmount.Text}, {"OTH", "I", TxtOthers.Text, TxtOthersAmount.Text}, {"SEP", "R", TxtTotalSepGrsWt.Text, TxtSeperatedAmount.Text}, _
            {"TRA", "R", TxtTotalTransferGrsWt.Text, TxtTotalTransferAmount.Text}, {"MD", "R", TxtMDWt.Text, TxtMDAmt.Text}}
        Dim Line As Integer = 0
        For P As Integer = 0 To Parts.GetUpperBound(0)
            If Val(Parts(P, 2)) <> 0 Or Val(Parts(P, 3)) <> 0 Then
                Line += 1
                ' Copying Bill and then adding keys works because none of these keys is already in
                ' Bill. Val(Format(...)) rounds, so 12.34567 becomes 12.346. NetWeight gets the
                ' same value as Weight.
                V = New Dictionary(Of String, Object)(Bill) From {{"BType", Parts(P, 0)}, {"RecIss", Parts(P, 1)}, {"Weight", Val(Format(Val(Parts(P, 2)), "0.000"))}, {"NetWeight", Val(Format(Val(Parts(P, 2)), "0.000"))},
                    {"Amount", Val(Format(Val(Parts(P, 3)), "0.00"))}, {"Intlineset", Line}, {"Remarks", Trim(TxtRemarks.Text)}}
                SKInsertRow(Cmd, "Melting", V)
            End If
        Next
        ' The items kept (SEP) and transferred (TRA), line by line.
        For Each Lines As Object() In New Object() {New Object() {MsfSeperate, "SEP"}, New Object() {MsfTransfer, "TRA"}}
            Dim Grid As C1.Win.C1FlexGrid.C1FlexGrid = Lines(0)
            For R As Integer = 1 To Grid.Rows.Count - 1
                ' A line is written when it has a gross weight or pieces. IntLineSet is the grid
                ' row, so skipped rows leave gaps.
                If Val(Grid.Item(R, 2) & "") > 0 Or Val(Grid.Item(R, 8) & "") > 0 Then
                    V = New Dictionary(Of String, Object)(Bill) From {{"BType", Lines(1)}, {"RecIss", "R"}, {"Weight", Val(Format(Val(Grid.Item(R, 2) & ""), "0.000"))}, {"LessWeight", Val(Format(Val(Grid.Item(R, 3) & ""), "0.000"))},
                        {"NetWeight", Val(Format(Val(Grid.Item(R, 4) & ""), "0.000"))}, {"Purity", Val(Format(Val(Grid.Item(R, 5) & ""), "0.00"))}, {"PureWeight", Val(Format(Val(Grid.Item(R, 6) & ""), "0.000"))},
                        {"Procode", Val(Grid.Item(R, 7) & "")}, {"Pieces", Val(Grid.Item(R, 8) & "")}, {"SubCode", Val(Grid.Item(R, 9) & "")}, {"Amount", Val(Format(Val(Grid.Item(R, 10) & ""), "0.00"))},
                        {"CategoryCode", Trim(Grid.Item(R, 11) & "")}, {"MetalType", Trim(Grid.Item(R, 12) & "")}, {"IntLineSet", R}}
                    ' The updated and uptime columns are not written to MeltingTrans.
                    V.Remove("updated") : V.Remove("uptime")
                    SKInsertRow(Cmd, "MeltingTrans", V)
                End If
            Next
        Next
        ' The source bills chosen are marked melted under this bill.
        For Each Src As Object() In New Object() {New Object() {MsfPu, "sales", " and isnull(billtype,'') not in('SR') and RecIss='R'"}, New Object() {MsfSR, "sales", " and isnull(billtype,'') in('SR') and RecIss='R'"}, New Object() {MsfOI, "OthIssue", " and isnull(billtype,'') in('OI') and RecIss='I'"}}
            Dim Grid As C1.Win.C1FlexGrid.C1FlexGrid = Src(0)
            For R As Integer = 1 To Grid.Rows.Count - 1
                If UCase(Trim(Grid.Item(R, "Sele") & "")) = "Y" Then
                    ' isnull(MelRefNo,0)=0 leaves bills already melted under another entry
                    ' untouched. Src(2) narrows each source: purchases are non-SR receipts,
                    ' returns are SR receipts, and other issues are OI issues. The grid's BillNo
                    ' column fills BillNo, and its BillNos column fills RecIssNo.
                    Cmd.CommandText = "UpDate " & Src(1) & " Set MelNo=@BillNo,MelRefNo=@RefNo where BillNo=@PBillNo and RefNo=@PRefNo and RecIssNo=@PRecIssNo and YearControl=@PYearControl and Branch=@PBranch and Metal=@Metal and isnull(de,'')<>'Y' and isnull(MelRefNo,0)=0" & Src(2)
                    ' Parameters are cleared first so the command carries only this update's
                    ' values, whatever earlier commands left on it.
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@BillNo", BillNo) : Cmd.Parameters.AddWithValue("@RefNo", RefNo) : Cmd.Parameters.AddWithValue("@Metal", MetalCode)
                    Cmd.Parameters.AddWithValue("@PBillNo", Trim(Grid.Item(R, "BillNo") & "")) : Cmd.Parameters.AddWithValue("@PRefNo", Val(Grid.Item(R, "RefNo") & ""))
                    Cmd.Parameters.AddWithValue("@PRecIssNo", Val(Grid.Item(R, "BillNos") & "")) : Cmd.Parameters.AddWithValue("@PYearControl", Trim(Grid.Item(R, "YearControl") & ""))
                    Cmd.Parameters.AddWithValue("@PBranch", Val(Grid.Item(R, "Branch") & ""))
                    Cmd.ExecuteNonQuery()
                End If
            Next
        Next
        ' The part-sold tags chosen: their remains go in as LotTrans lines and the sale is marked melted.
        With MsfTaged
            ' This is the same tag-layout test that Calc uses, so only tags counted in the totals
            ' can be written.
            If .Cols.Count > 5 AndAlso Trim(.Item(0, 1) & "") = "Sele" Then
                For R As Integer = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(R, "Sele") & "")) = "Y" Then
                        ' Tag rows are built from scratch rather than from Bill, because LotTrans
                        ' uses its own column names, such as IDate, Metalcode and GrsWeight. The P
                        ' columns keep the sale the tag came from.
                        V = New Dictionary(Of String, Object) From {{"de", "N"}, {"BType", "PTS"}, {"IDate", RDate}, {"BillNo", BillNo}, {"RecIssNo", SepNo}, {"RefNo", RefNo}, {"YearControl", YrCont},
                            {"Branch", Branch}, {"IssBranch", IssBranch}, {"Metalcode", MetalCode}, {"TagId", Trim(.Item(R, "TagId") & "")}, {"SubCode", Val(.Item(R, "SubCode") & "")},
                            {"Maker", Val(.Item(R, "Maker") & "")}, {"Piece", Val(.Item(R, "Qty") & "")}, {"GrsWeight", Val(Format(Val(.Item(R, "GrossWt") & ""), "0.000"))},
                            {"StoneWeight", Val(Format(Val(.Item(R, "StoneWt") & ""), "0.000"))}, {"NetWeight", Val(Format(Val(.Item(R, "NetWt") & ""), "0.000"))}, {"PRefNo", Val(.Item(R, "RefNo") & "")},
                            {"PYearControl", Trim(.Item(R, "YearControl") & "")}, {"PBillNo", Trim(.Item(R, "BillNo") & "")}, {"PBranch", Val(.Item(R, "Branch") & "")},
                            {"PRecIssNo", Val(.Item(R, "BillNos") & "")}, {"PRdate", Format(.Item(R, "RDate"), "dd/MMM/yyyy")}, {"IntLineSet", R}}
                        SKInsertRow(Cmd, "LotTrans", V)
                        ' The sale line is matched by tag, bill and RefNo only, and only while it
                        ' is not yet melted.
                        Cmd.CommandText = "UpDate sales Set MelNo=@BillNo,MelRefNo=@RefNo where TagId=@TagId and BillNo=@PBillNo and RefNo=@PRefNo and isnull(de,'')<>'Y' and isnull(MelRefNo,0)=0"
                        Cmd.Parameters.AddWithValue("@BillNo", BillNo) : Cmd.Parameters.AddWithValue("@RefNo", RefNo) : Cmd.Parameters.AddWithValue("@TagId", V("TagId"))
                        Cmd.Parameters.AddWithValue("@PBillNo", V("PBillNo")) : Cmd.Parameters.AddWithValue("@PRefNo", V("PRefNo"))
                        Cmd.ExecuteNonQuery()
                        ' Clearing after each tag means the next tag's AddWithValue calls start
                        ' from an empty collection instead of adding second parameters with the
                        ' same names.
                        Cmd.Parameters.Clear()
                    End If
                Next
            End If
        End With
ErrSave:
        ' Both the error path and the normal path reach this check; a failure before the
        ' transaction only shows the message.
        If Trim(Err.Description) <> "" Then
            If I = 1 Then TRANS.Rollback()
            MsgBox(Err.Description)
            Err.Clear()
            Exit Sub
        End If
        ' The commit, the close and the reset to a fresh new entry happen only when no error was
        ' raised.
        TRANS.Commit()
        Connect.Close()
        MsgBox("Seperate No : " & SepNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "A.Ramesh")
        RadioNew_Click(RadioNew, SKClick)
    End Sub
#End Region
End Class
