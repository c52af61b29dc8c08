' Runs the complimentary issue entry screen. CmdAdd_Click empties it and refills the branch, cash
' counter, project and product lists, the entry handlers append gift rows to LstGift, and GiftCalc
' recomputes the totals from those rows after each change. SaveTran writes the rows inside one
' transaction and then calls CmdAdd_Click again, so each successful save ends in a blank screen.
' Coded combo entries hold a name, a backtick and a numeric code, and the handlers take the code
' from the text after the backtick. EntMode is the shared mode flag: 1 for a new entry and 3 once
' the period grid is shown.
Imports System.Data.SqlClient
' The complimentary issue screen's start, buttons, totals and save, as TxtTagNo_KeyDown,
' TxtAmount_KeyDown and LstGift_KeyDown read and call them, the way the
' sibling gift issue screen (FrmGiftIssueT) does the same. The save writes ComplementTrans, which
' the bill check, the view, FrmComplementoryReport and FrmComplementoryReceipt read back.
Partial Public Class FrmComplementoryIssue
    Inherits System.Windows.Forms.Form

    Private Sub FrmComplementoryIssue_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        TxtPictPath.Text = SKPARAMCONTROL("TAGEDPICTPATH", "PARAMTEXT")
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        ' Row layout as TxtAmount_KeyDown adds it.
        With LstGift
            .Items.Clear() : .Clear()
            ' Column position equals subitem index, and GiftCalc and SaveTran read subitems by
            ' these positions (5 Pcs, 7 Amount, 10 Wt, 14 PureWt), so reordering this list breaks
            ' both.
            For Each Col As String In {"No", "ProCode", "SubCode", "Product", "Gift", "Pcs", "Rate", "Amount", "TagNo", "NonTag", "Wt", "Category", "Metal", "Purity", "PureWt"}
                .Columns.Add(Col, IIf(Col = "Product" Or Col = "Gift", 120, 50))
            Next
        End With
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        ' Load ends by running CmdAdd_Click, so the screen opens in the new-entry state with its
        ' lists filled.
        CmdAdd.PerformClick()
    End Sub

    Private Sub FrmComplementoryIssue_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        ' Every open form except this one and the one tagged "mainform" is minimized whenever this
        ' screen is activated.
        For Each frm As Form In Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then frm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    ''' <summary>
    ''' A new issue: the list, totals, customer and entry boxes are emptied, the date is the latest
    ''' date session of project 1, and the branch, cash counter, project and product lists are
    ''' filled again with their first entries chosen.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim Rs As SqlDataReader
        ' 1 marks a new entry, and CmdView_Click sets 3.
        EntMode = 1
        Msf.Visible = False
        cls()
        LstGift.Items.Clear()
        LstAddress.Items.Clear()
        TxtGiftQty.Text = "" : TxtTotGiftValue.Text = "" : TxtTotWt.Text = ""
        TxtTagNo.Text = "" : TxtWt.Text = "" : TxtGrsWt.Text = "" : TxtTotPcs.Text = ""
        TxtBillNo.Items.Clear() : TxtBillNo.Text = ""
        TxtCusCode.Text = "" : TxtNames.Text = "" : TxtCell.Text = ""
        ' The reader is closed on both branches before TranCon is used again, because a connection
        ' allows only one open reader unless multiple active result sets are enabled. Without a
        ' session date the screen closes, so no entry starts undated.
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If Rs.Read AndAlso Trim(Rs.Item("Dates") & "") <> "" Then
            DtpRecDate.Value = Format(Rs.Item("Dates"), "dd/MMM/yyyy")
            Rs.Close()
        Else
            Rs.Close()
            MsgBox("Date Session Failed") : Me.Close() : Exit Sub
        End If
        ' Branches are limited to those whose CompCode matches the current compcode, and rows with
        ' Active = 'N' are left out, with NULL counting as active.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode in(select BranchCode from .dbo.Branch with (nolock) where compcode=@CompCode) order by BranchCode", MainCon, "", "@CompCode", Trim(compcode))
        ' Cash counters are limited to this machine's Node_ID.
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        ' The first entry of each list is chosen so that Enter can move straight through. An empty
        ' list leaves the text blank, which the SaveTran checks then reject.
        If CboBranch.Items.Count >= 1 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count >= 1 Then CboCashCounter.Text = CboCashCounter.Items(0)
        If cboProject.Items.Count >= 1 Then cboProject.Text = cboProject.Items(0)
        ' F1 on the product combo reloads the product list and preselects its first product.
        CmbProduct_KeyDown(CmbProduct, New KeyEventArgs(Keys.F1))
        CboBranch.Focus()
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus from branch to cash counter to project. A blank choice shows a
            ' message and keeps focus where it is.
            If Trim(CboBranch.Text) <> "" Then CboCashCounter.Focus() Else MsgBox("Please Fill BranchName") : CboBranch.Focus()
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCashCounter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.GotFocus
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then cboProject.Focus() Else MsgBox("Please Fill CashCounter") : CboCashCounter.Focus()
        End If
    End Sub
    Private Sub CboCashCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Quantity, value and weight are the sums of subitems 5, 7 and 10 of the gift rows.</summary>
    Private Sub GiftCalc()
        TxtGiftQty.Text = ""
        TxtTotGiftValue.Text = ""
        TxtTotWt.Text = ""
        ' Val of blank text is 0, so an empty cell adds nothing. Two rows weighing 2.5 and 3 give
        ' TxtTotWt "5.5".
        For CNT As Integer = 0 To LstGift.Items.Count - 1
            TxtGiftQty.Text = Val(TxtGiftQty.Text) + Val(LstGift.Items(CNT).SubItems(5).Text)
            TxtTotGiftValue.Text = Val(TxtTotGiftValue.Text) + Val(LstGift.Items(CNT).SubItems(7).Text)
            TxtTotWt.Text = Val(TxtTotWt.Text) + Val(LstGift.Items(CNT).SubItems(10).Text)
        Next CNT
    End Sub

    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor property works. Pattern 1 (on Enter)
    ''' paints it white, and any other value (on Leave) paints it the light blue 204, 225, 255.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.White
        Else
            Str.backcolor = System.Drawing.Color.FromArgb(CType(204, Integer), CType(225, Integer), CType(255, Integer))
        End If
    End Sub

    ''' <summary>
    ''' Only the amount, pieces, No_Ins and rate boxes are cleared here. CmdAdd_Click empties the
    ''' tag, weight and customer boxes itself.
    ''' </summary>
    Private Sub cls()
        TxtAmount.Text = ""
        TxtPieces.Text = ""
        TxtNo_Ins.Text = ""
        TxtRate.Text = ""
    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPieces_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPieces.KeyDown
        If e.KeyCode = 13 Then
            If Val(TxtPieces.Text) > 0 Then
                TxtWt.Focus()
                ' If a weight is already present, the same Enter is passed on to TxtWt_KeyDown so
                ' that its Enter handling runs at once.
                If Val(TxtWt.Text) > 0 Then TxtWt_KeyDown(TxtWt, e)
            Else
                MsgBox("Invalid Pieces")
            End If
        End If
    End Sub

    Private Sub TxtPieces_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPieces.KeyPress
    End Sub

    Private Sub TxtPieces_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.TextChanged
    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = 13 Then
            ' A nonzero weight overrides pieces.
            TxtAmount.Text = Format(Val(TxtPieces.Text) * Val(TxtRate.Text), "0.00")
            If Not Val(TxtWt.Text) = 0 Then TxtAmount.Text = Format(Val(TxtWt.Text) * Val(TxtRate.Text), "0.00")
            TxtAmount.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>Saving runs the bill checks of Escape on the tag box, which then calls SaveTran.</summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        TxtTagNo_KeyDown(TxtTagNo, New KeyEventArgs(Keys.Escape))
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Exit does not close the form. It minimizes it, shows the main form's Picture1 and calls
        ' ViewSet, so the entered rows remain until the next CmdAdd_Click.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>The branch's live complimentary rows of the period in the grid, with a total row.</summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        EntMode = 3
        ' Detail rows carry Sno 0 and the total row carries 999, so ordering by Sno first puts the
        ' total last. The gift name comes from SubProduct in MAINDB.
        Dim Cols As String = "TranDate,SavNo BillNo,RecIssNo,RecIss,(select SubProName from " & MAINDB & ".dbo.SubProduct where subcode=G.SubCode) SubProName,TagId,Remarks,Pieces,GrsWeight,Rate,Amount,0 Sno"
        Dim Whr As String = " from ComplementTrans G where isnull(de,'')<>'Y' and Trandate between @FrDate and @ToDate and Branch=@Branch"
        ' Both halves share Whr and its parameters, so the TOTAL row sums exactly the listed rows:
        ' pieces 2 and 3 with amounts 100 and 250 give 5 and 350.
        Dim Cmd As New SqlCommand("select " & Cols & Whr & " union all select Null,Null,Null,Null,'TOTAL',Null,Null,sum(Pieces),sum(GrsWeight),Null,sum(Amount),999 Sno" & Whr & " Order By Sno,TranDate,RecIssNo", New SqlConnection(TranStr))
        Cmd.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
        Cmd.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
        Cmd.Parameters.AddWithValue("@Branch", Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        Dim Dt As New DataTable("SKComplementT" & Node_ID)
        ' The adapter opens the closed connection for the fill and closes it again afterwards.
        Call New SqlDataAdapter(Cmd).Fill(Dt)
        With Msf
            .Visible = True
            .Left = 6 : .Top = 50 : .Height = 550 : .Width = 1000
            .DataSource = Nothing
            .DataSource = Dt
            .Cols("Sno").Visible = False
            .Focus()
        End With
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
    End Sub
    Private Sub CmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
    End Sub
    Private Sub CmdAdd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.LostFocus
    End Sub
    Private Sub CmdButtons_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseHover, CmdDelete.MouseHover, CmdEdit.MouseHover, CmdExit.MouseHover, CmdSave.MouseHover, CmdView.MouseHover
    End Sub
    Private Sub CmdButtons_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.MouseLeave, CmdDelete.MouseLeave, CmdEdit.MouseLeave, CmdExit.MouseLeave, CmdSave.MouseLeave, CmdView.MouseLeave
    End Sub

    ''' <summary>
    ''' Writes the gift rows as one issue (RecIss 'I') of ComplementTrans under the next issue
    ''' number, against the bill (SavNo) and its customer, while BControl is locked.
    ''' </summary>
    Private Sub SaveTran()
        Dim Rs As SqlDataReader
        ' The session date is read again at save, so the rows carry the current session date even
        ' if it moved after the screen was reset.
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If Rs.Read AndAlso Trim(Rs.Item("Dates") & "") <> "" Then
            DtpRecDate.Value = Format(Rs.Item("Dates"), "dd/MMM/yyyy")
            Rs.Close()
        Else
            Rs.Close()
            MsgBox("Date Session Failed") : Exit Sub
        End If
        If LstGift.Items.Count < 1 Then MsgBox("Invalid Gift") : Exit Sub
        If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) = 0 Then MsgBox("Invlid Project") : Exit Sub
        ' The cash counter code is compared as text rather than through Val, so a non-numeric code
        ' still passes and only a blank one is rejected.
        If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then MsgBox("Invlid CashCounter") : Exit Sub
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then MsgBox("Invlid Branch") : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.RAVI") <> MsgBoxResult.Yes Then Exit Sub
        Dim NewCon As New SqlConnection(TranStr)
        NewCon.Open()
        ' BControl is updated first inside the transaction, so its row locks are held until commit
        ' or rollback. A concurrent save doing the same update waits before it reads the maxima
        ' below.
        Dim Cmd1 As New SqlCommand("Update Bcontrol set Lok='Y'", NewCon)
        Dim Tran As SqlTransaction = NewCon.BeginTransaction
        Dim IssueNo As Long
        Try
            Cmd1.Transaction = Tran
            Cmd1.ExecuteNonQuery()
            ' One issue number serves the whole save and is taken over the issues of every branch:
            ' a highest RecIssNo of 41 gives 42, and an empty table gives 1.
            Cmd1.CommandText = "select isnull(max(RecIssNo),0)+1 from ComplementTrans where RecIss='I'"
            IssueNo = Val(Cmd1.ExecuteScalar() & "")
            ' The aggregates always return one row. With no BControl rows, RefNo is 1 and a NULL
            ' YearControl becomes an empty string.
            Cmd1.CommandText = "select isnull(max(RefNo),0)+1 RefNo,max(YearControl) YearControl from BControl"
            Dim RefNo As Long, BYear As String = ""
            Rs = Cmd1.ExecuteReader
            If Rs.Read Then RefNo = Val(Rs("RefNo") & "") : BYear = Rs("YearControl") & ""
            Rs.Close()
            With LstGift
                For ICNT As Integer = 0 To .Items.Count - 1
                    Dim S As ListViewItem.ListViewSubItemCollection = .Items(ICNT).SubItems
                    ' Weight, GrsWeight and NetWeight all take the Wt cell (10), and PureWeight
                    ' takes the PureWt cell (14). SavNo is the bill text after its backtick, or
                    ' the whole trimmed text when there is no backtick.
                    SKInsertRow(Cmd1, "ComplementTrans", New Dictionary(Of String, Object) From {
                        {"SavNo", Trim(Mid(Trim(TxtBillNo.Text), InStr(Trim(TxtBillNo.Text), "`") + 1))}, {"TranDate", DtpRecDate.Value.Date},
                        {"ProCode", Val(S(1).Text)}, {"SubCode", Val(S(2).Text)}, {"Pieces", Val(S(5).Text)}, {"Weight", Val(S(10).Text)},
                        {"GrsWeight", Val(S(10).Text)}, {"NetWeight", Val(S(10).Text)}, {"PureWeight", Val(S(14).Text)}, {"Rate", Val(S(6).Text)},
                        {"Amount", Val(S(7).Text)}, {"TagId", Trim(S(8).Text)}, {"NonTag", Trim(S(9).Text)}, {"CategoryCode", Trim(S(11).Text)},
                        {"Metal", Trim(S(12).Text)}, {"Purity", Val(S(13).Text)}, {"StockCategoryRep", ComplementStockCategoryRep & ""},
                        {"Projectcode", Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1)))},
                        {"CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))},
                        {"Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))}, {"CusCode", Val(TxtCusCode.Text)},
                        {"Remarks", Trim(TxtNames.Text)}, {"RecIss", "I"}, {"RecIssNo", IssueNo}, {"RefNo", RefNo}, {"YearControl", Trim(BYear)},
                        {"Node_Id", Trim(Node_ID)}, {"EntryPoint", "COMPLEMENTORY ISSUE"}, {"upstaff", Val(frmSKSUNMAIN.lblusercode.Text)},
                        {"updated", Now.Date}, {"uptime", Now.Hour & ":" & Now.Minute & ":" & Now.Second}, {"edi", "N"}, {"de", "N"}})
                Next
            End With
            ' The lock flag is cleared and the RefNo just used is stored, so the next save starts
            ' one higher.
            Cmd1.CommandText = "Update Bcontrol set Lok='N',RefNo=@RefNo"
            Cmd1.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd1.ExecuteNonQuery()
            Tran.Commit()
        Catch ex As Exception
            ' Rollback also undoes the lock update, leaving BControl as it was before the save.
            Tran.Rollback()
            MsgBox(ex.Message & " Sorry this Record Not Save")
            Exit Sub
        Finally
            ' The connection is closed after both commit and failure, including the Exit Sub in
            ' Catch.
            NewCon.Close()
        End Try
        MsgBox("Issue No : " & IssueNo)
        Call CmdAdd_Click(CmdAdd, SKClick)
    End Sub
End Class
