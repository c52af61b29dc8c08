Imports System.Data.SqlClient
Partial Public Class FrmReOrderLevelS
    Inherits Form

#Region "Save"

    ''' <summary>
    ''' Confirms, then for new entries closes older open reorder levels and inserts new ones for
    ''' every selected sub-product and branch in one transaction. Mode 0 is treated as new. Only
    ''' mode 1 writes anything.
    ''' </summary>
    Private Sub Save()
        Dim CntDesigner, CntSize, CntTagType As Integer
        ' Each row takes the first checked designer, size and tag type; none checked, or ALL
        ' (item 0), stores 0.
        If LstDesigner.CheckedIndices.Count > 0 Then CntDesigner = LstDesigner.CheckedIndices(0)
        If LstSize.CheckedIndices.Count > 0 Then CntSize = LstSize.CheckedIndices(0)
        If LstTagType.CheckedIndices.Count > 0 Then CntTagType = LstTagType.CheckedIndices(0)
        ' With no mode set, the save is treated as a new entry.
        If EntMode = 0 Then
            EntMode = 1
        End If
        If EntMode = 1 Then
            SkCon = MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "A.RAJAN")
        End If

        If EntMode = 2 Then
            SkCon = MsgBox("Do You Want Edit", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "A.RAJAN")
        End If

        If SkCon = vbYes Then

            If EntMode = 1 Then
                ' Val gives 0 for blank or non-numeric text. At least one of pieces and diamond
                ' pieces must be non-zero.
                If Val(TxtMinPcs.Text) = 0 And Val(TxtMinDpcs.Text) = 0 Then MsgBox("Minimum Pieces/Diamond Pieces Required") : Exit Sub
                If Val(TxtMaxPcs.Text) = 0 And Val(TxtMaxDPcs.Text) = 0 Then MsgBox("Maximum Pieces/Diamond Pieces Required") : Exit Sub

                Dim cntUpdate As Integer
                ' Any runtime error jumps to err_Renamed, and a clean run also falls through into
                ' that label, where an empty Err.Description is the only sign of success.
                On Error GoTo err_Renamed
                'READING AND UPDATE BCONTROL
UpdateStk:
                cntUpdate = 0
                Dim cnt, cntM, cntT As Integer

                rss = SKDATA("select * from bcontrol", TranCon)
                If rss.IsClosed = False Then rss.Close()
                StrSql = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                If StrSql.Connection.State <> ConnectionState.Closed Then StrSql.Connection.Close()
                StrSql.Connection.Open()
                StrSql.ExecuteNonQuery()

                StrSqlT = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                If StrSqlT.Connection.State <> ConnectionState.Closed Then StrSqlT.Connection.Close()
                StrSqlT.Connection.Open()
                StrSqlT.ExecuteNonQuery()

                TRANS = TranCon.BeginTransaction
                cntUpdate = 1
                ' This read goes through MainCon, so it is not part of TRANS. Only the ReOrderNo
                ' update below is.
                StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                If StrSql.Connection.State <> ConnectionState.Closed Then StrSql.Connection.Close()
                StrSql.Connection.Open()
                StrSql.ExecuteNonQuery()
                rss = StrSql.ExecuteReader
                ' Defaults to 1, so when BControl has no row or ReOrderNo is null the batch is
                ' stamped 2. When ReOrderNo is 41, RefNo becomes 42, is written back and goes on
                ' every row inserted below.
                Dim RefNo As Double = 1
                Dim strFinance As String = ""
                If rss.Read Then
                    If Not rss("ReOrderNo") Is DBNull.Value Then
                        RefNo = rss("ReOrderNo")
                    End If
                    ' A null YearControl is stored as an empty string.
                    strFinance = IIf(rss("YearControl") & "" = "", "", rss("YearControl"))
                End If
                If rss.IsClosed = False Then rss.Close()

                StrSqlT = New SqlClient.SqlCommand("select * from sysobjects", TranCon)
                StrSqlT.Transaction = TRANS
                RefNo = RefNo + 1
                StrSqlT.CommandText = "Update Bcontrol set ReOrderNo=" & RefNo
                StrSqlT.ExecuteNonQuery()

                ' Loops start at 1 because item 0 acts as select-all. When item 0 is checked,
                ' every other item is processed. cntM is not used inside, so the inner writes
                ' run only once, for the first selected group.
                For cntM = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(cntM).Checked = True Or LstProductGroup.Items(0).Checked = True Then
                        For cntT = 1 To LstSubProduct.Items.Count - 1
                            If LstSubProduct.Items(cntT).Checked = True Or LstSubProduct.Items(0).Checked = True Then
                                For cnt = 1 To LstBranch.Items.Count - 1
                                    If LstBranch.Items(cnt).Checked = True Or LstBranch.Items(0).Checked = True Then
                                        ' StrSqlT is reused for every write in TRANS. Parameters
                                        ' are cleared per row so @DeStaff and @YearControl are
                                        ' added exactly once.
                                        StrSqlT.Parameters.Clear()
                                        StrSqlT.Parameters.AddWithValue("@DeStaff", Trim(frmSKSUNMAIN.LBLUSERNAME.Text))
                                        StrSqlT.Parameters.AddWithValue("@YearControl", strFinance)
                                        ' Closes every open row (de not 'Y') for this branch,
                                        ' sub-product and exact weight range. This must run before
                                        ' the insert, or the new row, with de 'N', would be closed
                                        ' too.
                                        StrSqlT.CommandText = "update " & MAINDB & ".dbo.ReOrder set de='Y',destaff=@DeStaff" _
                                        & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second _
                                       & "' where  isnull(de,'')<>'Y' and branch=" & Val(Trim(Mid(LstBranch.Items(cnt).Text, InStr(Trim(LstBranch.Items(cnt).Text), "`") + 1))) _
                                       & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(cntT).Text, InStr(Trim(LstSubProduct.Items(cntT).Text), "`") + 1))) _
                                       & " and FromWeight=" & Val(TxtFrWt.Text) & " and ToWeight=" & Val(TxtToWt.Text) & " "
                                        StrSqlT.ExecuteNonQuery()
                                        ' A second pass closes open rows that share the Ranges
                                        ' value even when their weights differ. Only the row
                                        ' inserted next stays open.
                                        StrSqlT.CommandText = "update " & MAINDB & ".dbo.ReOrder set de='Y',destaff=@DeStaff" _
                                        & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second _
                                       & "' where  isnull(de,'')<>'Y' and branch=" & Val(Trim(Mid(LstBranch.Items(cnt).Text, InStr(Trim(LstBranch.Items(cnt).Text), "`") + 1))) _
                                       & " and SubCode=" & Val(Trim(Mid(LstSubProduct.Items(cntT).Text, InStr(Trim(LstSubProduct.Items(cntT).Text), "`") + 1))) _
                                       & " and Ranges=" & Val(TxtRange.Text) & " "
                                        StrSqlT.ExecuteNonQuery()

                                        ' The column and value lists are built in step. Each
                                        ' appended column needs its value at the same position,
                                        ' and the last pair carries no trailing comma.
                                        StrColumn = "FromWeight,"
                                        StrInsert = Format(Val(TxtFrWt.Text), "0.000") & ","
                                        StrColumn = StrColumn & "ToWeight,"
                                        StrInsert = StrInsert & Format(Val(TxtToWt.Text), "0.000") & ","

                                        ' ProCode and SubCode both receive the sub-product code.
                                        StrColumn = StrColumn & "ProCode,"
                                        ' The code is whatever follows the first backtick, read by
                                        ' Val. Text with no backtick gives its leading number, or
                                        ' 0.
                                        StrInsert = StrInsert & Val(Trim(Mid(LstSubProduct.Items(cntT).Text, InStr(Trim(LstSubProduct.Items(cntT).Text), "`") + 1))) & ","
                                        StrColumn = StrColumn & "SubCode,"
                                        StrInsert = StrInsert & Val(Trim(Mid(LstSubProduct.Items(cntT).Text, InStr(Trim(LstSubProduct.Items(cntT).Text), "`") + 1))) & ","
                                        StrColumn = StrColumn & "MinPcs,"
                                        ' Format "0" rounds piece counts, so 2.6 is stored as 3.
                                        ' Weights take three decimals, and diamond weights and
                                        ' amounts take two.
                                        StrInsert = StrInsert & Format(Val(TxtMinPcs.Text), "0") & ","
                                        StrColumn = StrColumn & "MinWt,"
                                        StrInsert = StrInsert & Format(Val(TxtMinWt.Text), "0.00") & ","
                                        StrColumn = StrColumn & "MaxPcs,"
                                        StrInsert = StrInsert & Format(Val(TxtMaxPcs.Text), "0") & ","
                                        StrColumn = StrColumn & "MaxWt,"
                                        StrInsert = StrInsert & Format(Val(TxtMaxWt.Text), "0.00") & ","
                                        StrColumn = StrColumn & "MinDPcs,"
                                        StrInsert = StrInsert & Format(Val(TxtMinDpcs.Text), "0") & ","
                                        StrColumn = StrColumn & "MinDwt,"
                                        StrInsert = StrInsert & Format(Val(TxtMinDWt.Text), "0.00") & ","
                                        StrColumn = StrColumn & "MaxDPcs,"
                                        StrInsert = StrInsert & Format(Val(TxtMaxDPcs.Text), "0") & ","
                                        StrColumn = StrColumn & "MaxDwt,"
                                        StrInsert = StrInsert & Format(Val(TxtMaxDWt.Text), "0.00") & ","
                                        StrColumn = StrColumn & "MinAmt,"
                                        StrInsert = StrInsert & Format(Val(TxtMinAmt.Text), "0.00") & ","
                                        StrColumn = StrColumn & "MaxAmt,"
                                        StrInsert = StrInsert & Format(Val(TxtMaxAmt.Text), "0.00") & ","
                                        StrColumn = StrColumn & "Smith,"
                                        StrInsert = StrInsert & Format(Val(TxtSmith.Text), "0.00") & ","
                                        StrColumn = StrColumn & "Ranges,"
                                        StrInsert = StrInsert & Val(TxtRange.Text) & ","
                                        StrColumn = StrColumn & "RefNo,"
                                        StrInsert = StrInsert & RefNo & ","
                                        StrColumn = StrColumn & "YearControl,"
                                        StrInsert = StrInsert & "@YearControl,"
                                        StrColumn = StrColumn & "Branch,"
                                        StrInsert = StrInsert & Val(Trim(Mid(LstBranch.Items(cnt).Text, InStr(Trim(LstBranch.Items(cnt).Text), "`") + 1))) & ","
                                        StrColumn = StrColumn & "CRDRCode,"
                                        ' CntDesigner, CntSize and CntTagType hold the first
                                        ' checked item of their lists, set at the top.
                                        StrInsert = StrInsert & Val(Trim(Mid(LstDesigner.Items(CntDesigner), InStr(Trim(LstDesigner.Items(CntDesigner)), "`") + 1))) & ","
                                        StrColumn = StrColumn & "SizeCode,"
                                        StrInsert = StrInsert & Val(Trim(Mid(LstSize.Items(CntSize), InStr(Trim(LstSize.Items(CntSize)), "`") + 1))) & ","
                                        StrColumn = StrColumn & "TagType,"
                                        StrInsert = StrInsert & Val(Trim(Mid(LstTagType.Items(CntTagType), InStr(Trim(LstTagType.Items(CntTagType)), "`") + 1))) & ","
                                        StrColumn = StrColumn & "updated,"
                                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                        StrColumn = StrColumn & "uptime,"
                                        ' Time parts are not padded, so nine past five and seven
                                        ' seconds is stored as 9:5:7.
                                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                        StrColumn = StrColumn & "edi,"
                                        StrInsert = StrInsert & "'N',"
                                        StrColumn = StrColumn & "de"
                                        StrInsert = StrInsert & "'N'"
                                        StrSqlT.CommandText = "insert into " & MAINDB & ".dbo.ReOrder(" & StrColumn & ") values (" & StrInsert & ")"
                                        StrSqlT.ExecuteNonQuery()
                                    End If
                                Next
                            End If
                        Next
                        Exit For
                    End If
                Next

' Reached both by falling out of the loops and by an error. Commit or rollback is decided here, so
' no write may be placed after the loops and before this label.
err_Renamed:
                If Trim(Err.Description) <> "" Then
                    If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' cntUpdate is 1 only after BeginTransaction, so rollback is attempted
                        ' only once a transaction exists in this pass.
                        If cntUpdate = 1 Then
                            TRANS.Rollback()
                        End If
                        Err.Description = ""
                        ' Yes retries the whole save from UpdateStk. It starts a new transaction
                        ' and re-reads ReOrderNo, so the retry gets a fresh reference number.
                        Resume UpdateStk
                    Else
                        If cntUpdate = 1 Then TRANS.Rollback()
                        Err.Description = ""
                        Exit Sub
                    End If
                Else
                    TRANS.Commit()
                    MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "A.Rajan")
                End If

                FillDatas(True)
                ' Runs only after commit. It starts the next range just above
                ' the last one: a To weight of 5.25 makes the next From weight 5.251.
                TxtFrWt.Text = Val(TxtToWt.Text) + 0.001
                TxtToWt.Text = ""
                TxtToWt.Focus()
            End If
        End If

    End Sub
#End Region

    Private Sub TxtMaxDWt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMaxDWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMaxDWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxDWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSmith.Focus()
        End If
    End Sub


    Private Sub TxtMaxDWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxDWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMaxDWt.TextChanged

    End Sub

    ''' <summary>
    ''' Enter on the due date is the keyboard path to Save.
    ''' </summary>
    Private Sub DtpDueDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDueDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Save()
        End If
    End Sub

    Private Sub DtpBillDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpDueDate.ValueChanged

    End Sub

    Private Sub TxtSmith_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSmith.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSmith_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSmith.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Resets the due date to today before focus moves there.
            DtpDueDate.Value = Format(Now.ToString("dd/MMM/yyyy"), "")
            DtpDueDate.Focus()
        End If
    End Sub

    Private Sub TxtMinDpcs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMinDpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMinDpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinDpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suggests a minimum diamond weight of pieces times To weight: 4 pieces with a To
            ' weight of 2.5 gives 10.000.
            TxtMinDWt.Text = Format(Val(Val(TxtMinDpcs.Text) * Val(TxtToWt.Text)), "0.000")
            TxtMinDWt.Focus()
        End If
    End Sub

    Private Sub TxtMinDWt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMinDWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMinDWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinDWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMaxDPcs.Focus()
        End If
    End Sub

    Private Sub TxtMaxDPcs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMaxDPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMaxDPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxDPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same suggestion for the maximum: pieces times To weight.
            TxtMaxDWt.Text = Format(Val(Val(TxtMaxDPcs.Text) * Val(TxtToWt.Text)), "0.000")
            TxtMaxDWt.Focus()
        End If
    End Sub

    Private Sub TxtMinAmt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMinAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMinAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMaxPcs.Focus()
        End If
    End Sub

    Private Sub TxtMaxAmt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMaxAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMaxAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtSmith.Focus()
        End If
    End Sub

    Private Sub LstTagType_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstTagType.Enter
        BackColorSk(sender, 1)
        ' The list grows to 123 while focused and shrinks back to 21 on Leave, so it opens like a
        ' drop-down.
        LstTagType.Height = 123
    End Sub

    Private Sub LstTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstTagType.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                LstDesigner.Focus()
            Case Keys.F1
                ' F1 reloads the list with an ALL entry first, leaving out tag types marked
                ' inactive 'N'.
                LstTagType = FillCheckedListBox(LstTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL")
        End Select
    End Sub

    Private Sub LstTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.Leave
        BackColorSk(sender, 0)
        LstTagType.Height = 21
    End Sub
    Private Sub LstTagType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstTagType.SelectedIndexChanged

    End Sub

    Private Sub LstDesigner_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstDesigner.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstDesigner_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesigner.GotFocus
        LstDesigner.Height = 123
    End Sub

    Private Sub LstDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstDesigner.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                TxtMinPcs.Focus()
            Case Keys.F1
                ' F1 reloads the list with customers that are not deleted and whose category
                ' contains SMITH, VENDOR or DEALER, with an ALL entry first.
                LstDesigner = FillCheckedListBox(LstDesigner, "select CusName Name,cuscode Code from Customer where isnull(de,'')<>'Y' and (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%VENDOR%' or isnull(Category,'') like '%DEALER%') order by cusname", MainCon, "ALL")
        End Select

    End Sub

    Private Sub LstDesigner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesigner.Leave
        BackColorSk(sender, 0)
        LstDesigner.Height = 21

    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' End stops the whole application at once, without running form closing events.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Exit only minimizes, so the form stays loaded with its entries.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Late-bound: the passed control must have a BackColor property. Pattern 1 highlights, and any
    ''' other value restores white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub LstAdd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWt.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
