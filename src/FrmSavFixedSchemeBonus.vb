' Sets up and saves per-installment bonus amounts for fixed schemes, held in the FixedAmount table
' over the shared head-office connection. The user picks a scheme, then an installment amount;
' Enter on that amount builds the Msf grid with one row per installment, filled with any stored
' bonus. The calc routine keeps the bonus and total boxes in step with the grid on each edit.
' Escape in the grid checks the inputs and runs save, which marks the current rows deleted and
' inserts new ones inside one transaction. CmdView lists every active row with a yellow total line
' for each scheme and amount.
Imports System.Data.SqlClient
Public Class FrmSavFixedSchemeBonus
    Dim R As Integer
    Dim EntMode As Integer
    Dim SkCon As String
    ''' <summary>
    ''' Rebuilt for each grid row inside save: column list and matching value list for one
    ''' FixedAmount insert.
    ''' </summary>
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' Set only by HoConChk; true once the head-office connection opened without error.
    ''' </summary>
    Dim HoCon As Boolean


    Private Sub FrmSavFixedSchemeBonus_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True
    End Sub

    Private Sub FrmSavFixedSchemeBonus_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        VFrmSavFixedSchemeBonus = False
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSavFixedSchemeBonus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the connection fails, the load stops here and the licence timer is never started.
        Call HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Exit Sub
        End If
        SkTimer.Enabled = True
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Minimizes rather than closes, so the form and its entries stay alive.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub HoConChk()
        On Error GoTo ErrHand
        HoCon = False
        ' A shared connection that is still open is closed before its connection string is reset.
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
ErrHand:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Late-bound on the sender, so it works for any control with a BackColor: 1 gives the focus
    ''' colour, anything else gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' When the main form's from-date is later than its to-date, the timer stops and End ends
        ' the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboScheme.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboScheme.Text) = "" Then MsgBox("Invalid Scheme") : Exit Sub
            ' The scheme code is the text after the backtick, read with Val. For example,
            ' "Gold`12" gives 12, and text without a backtick is rejected.
            If InStr(Trim(CboScheme.Text), "`") = 0 Then MsgBox("Invalid Scheme") : Exit Sub
            CboIns_Amount = FillComboBoxNormal(CboIns_Amount, "Select Distinct Ins_Amount from FixedAmount where isnull(de,'')<>'Y' and Schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) & "", HeadMainCon, "")
            If CboIns_Amount.Items.Count >= 1 Then CboIns_Amount.Text = CboIns_Amount.Items(0)
            CboIns_Amount.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list with fixed-type schemes that are not inactive and not deleted,
            ' sorted by name.
            CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(FixedScheme,'')='Y' and isnull(Active,'')<>'N' and isnull(de,'')<>'Y' Order By Name", HeadMainCon, "")
            If CboScheme.Items.Count >= 1 Then CboScheme.Text = CboScheme.Items(0)
        End If
    End Sub

    Private Sub CboScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboIns_Amount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIns_Amount.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboIns_Amount_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboIns_Amount.KeyDown
        Dim Rssk As SqlDataReader
        Dim NoIns As Integer
        If e.KeyCode = Keys.Enter Then
            Rssk = Nothing: NoIns = 0
            ' Row 0 is the header, and the last row is always left blank, so data rows run from 1
            ' to Rows.Count-2. This matches the loops in calc, save and TxtBonusAmt_KeyDown.
            With Msf
                .Clear()
                .Rows.Count = 2 : .Cols.Count = 2
                .Item(.Rows.Count - 2, 0) = "No_Ins"
                .Item(.Rows.Count - 2, 1) = "Bonus"
                .Cols(0).Width = 150
                .Cols(1).Width = 200
                Rssk = SKDATA("Select * from Scheme where Schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) & " ", HeadMainCon)
                ' If the scheme is not found, NoIns stays 0 and the grid keeps only its header.
                If Rssk.Read Then NoIns = Val(Rssk("No_Ins") & "")
                ' The installment total is the count times the chosen amount. For example, 12 ×
                ' 500 gives "6000.00"; the bonus is cleared until calc adds up the grid.
                TxtIns_Amt.Text = Format((NoIns * Val(CboIns_Amount.Text)), "0.00")
                TxtBonusAmt.Text = ""
                TxtTotal.Text = TxtIns_Amt.Text
                ' Each step adds a row and writes to Rows.Count-2, so with NoIns = 3 the data goes
                ' to rows 1 to 3 and row 4 stays blank.
                For I = 1 To NoIns
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 2, 0) = I
                    Rssk = SKDATA("Select * from FixedAmount where isnull(de,'')<>'Y' and Schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) & " and Ins_Amount=" & Val(CboIns_Amount.Text) & " and isnull(No_Ins,0)=" & I & "", HeadMainCon)
                    ' Installments with no active stored row keep an empty bonus cell.
                    If Rssk.Read Then
                        .Item(.Rows.Count - 2, 1) = Format(Val(Rssk("Bonus_Amount") & ""), "0.00")
                    End If
                Next I

            End With
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(CboScheme.Text) = "" Then MsgBox("Invalid Scheme") : Exit Sub
            If InStr(Trim(CboScheme.Text), "`") = 0 Then MsgBox("Invalid Scheme") : Exit Sub
            CboIns_Amount = FillComboBoxNormal(CboIns_Amount, "Select Distinct Ins_Amount from FixedAmount where isnull(de,'')<>'Y' and Schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) & "", HeadMainCon, "")
            If CboIns_Amount.Items.Count >= 1 Then CboIns_Amount.Text = CboIns_Amount.Items(0)
        End If
    End Sub


    Private Sub CboIns_Amount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIns_Amount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        ' Clicking the grid moves the cursor to the bonus column; column 0 holds installment
        ' numbers.
        Msf.Col = 1
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(FixedScheme,'')='Y' and isnull(Active,'')<>'N' and isnull(de,'')<>'Y' Order By Name", HeadMainCon, "")
        If CboScheme.Items.Count >= 1 Then CboScheme.Text = CboScheme.Items(0)
        Msf.Clear()
        Msf.Rows.Count = 2
        CboScheme.Focus()
        ' F4 opens the scheme drop-down so a choice can be made at once.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim SKSchemeFixCon As New SqlConnection
        SKSchemeFixCon.ConnectionString = HeadMainStr : SKSchemeFixCon.Open()
        Dim SKSchemeFixDataAdapter As SqlDataAdapter
        Dim SKSchemeFixDs As DataSet
        Dim StrSchemeFixData As String = ""
        ' Detail rows carry Sno 0. The union adds one Sno 1 row per scheme and amount, whose label
        ' shows installments plus bonus, and the ordering puts it after that group's details.
        StrSchemeFixData = "Select (Select Top 1 SchemeName from Scheme where schemecode=D.SchemeCode) SchemeName,Ins_Amount,No_Ins,Ins_Amount Amount,Bonus_Amount,SchemeCode,Rno,0 Sno from FixedAmount D where isnull(De,'')<>'Y' "
        StrSchemeFixData += " union all Select 'Total Pay To Customer With Bonus   [' + cast((sum(Ins_Amount) + sum(Bonus_Amount)) as varchar(30)) + ']' SchemeName,Ins_Amount,Null No_Ins,sum(Ins_Amount) Amount,sum(Bonus_Amount) Bonus_Amount,SchemeCode,Null Rno,1 Sno from FixedAmount D where isnull(De,'')<>'Y' group by Ins_Amount,Schemecode"
        StrSchemeFixData += " order by Schemecode,Ins_Amount,Sno,No_Ins"
        SKSchemeFixDataAdapter = New SqlDataAdapter(StrSchemeFixData, SKSchemeFixCon)
        SKSchemeFixDs = New DataSet
        ' The table name has Node_ID added, and the same name is used when binding below.
        SKSchemeFixDataAdapter.Fill(SKSchemeFixDs, "SKSchemeFix" & Node_ID)
        SKSchemeFixCon.Close()
        Dim SalesHead As DataGridViewCellStyle
        SalesHead = DataProduct.ColumnHeadersDefaultCellStyle()
        SalesHead.Alignment = DataGridViewContentAlignment.TopLeft
        SalesHead.Font = New System.Drawing.Font(SalesHead.Font.FontFamily, 10, SalesHead.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        SalesHead = Nothing
        Dim Sales As DataGridViewCellStyle
        Sales = DataProduct.DefaultCellStyle()
        Sales.Font = New System.Drawing.Font(Sales.Font.FontFamily, 10, Sales.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        Sales = Nothing
        With DataProduct
            .Visible = True
            .Left = 6
            .Top = 75
            .Height = 500
            .Width = 900

            .DataSource = SKSchemeFixDs.Tables("SKSchemeFix" & Node_ID)
            .Refresh()
            ' Hidden: column 1 (the raw Ins_Amount, shown again as Amount), and SchemeCode, Rno
            ' and Sno, which only serve the ordering and highlighting.
            .Columns(1).Visible = False
            .Columns(5).Visible = False
            .Columns(6).Visible = False
            .Columns(7).Visible = False
            .Columns(0).Width = 425
            .Columns(2).Width = 100
            .Columns(3).Width = 150
            .Columns(4).Width = 150
            For i = 0 To .Rows.Count - 1
                ' The Sno total rows are picked out in yellow.
                If Val(.Item("Sno", i).Value & "") = 1 Then .Rows(i).DefaultCellStyle.BackColor = Color.Yellow
            Next i
            .Focus()
        End With
    End Sub
    Private Sub DataProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            DataProduct.Visible = False

        End If
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Totals are recalculated before the checks, so the boxes match what is saved.
            Call calc()
            If Val(CboIns_Amount.Text) <= 0 Then MsgBox("Invalid Ins_Amount") : Exit Sub
            If Trim(CboScheme.Text) = "" Then MsgBox("Invalid Scheme") : Exit Sub
            If InStr(Trim(CboScheme.Text), "`") = 0 Then MsgBox("Invalid Scheme") : Exit Sub
            ' Two rows means only the header and the blank row, so there is nothing to save.
            If Msf.Rows.Count <= 2 Then MsgBox("Invalid Bonus Details") : Exit Sub
            Call save()
        ElseIf e.KeyCode = Keys.Enter Then
            Call calc()
        End If
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Msf.KeyPress
        If e.KeyChar = Chr(13) Then Call calc()
    End Sub
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Call calc()
    End Sub

    ''' <summary>
    ''' Adds up column 1 of the data rows into the bonus box, then sets the total to installments
    ''' plus bonus. For example, 6000 + 360 gives "6360.00"; a zero bonus leaves the box empty.
    ''' </summary>
    Private Sub calc()
        Dim R As Integer = 0
        With Msf
            TxtBonusAmt.Text = ""
            For R = 1 To .Rows.Count - 2
                TxtBonusAmt.Text = Val(TxtBonusAmt.Text) + Val(.Item(R, 1))
            Next R
            If Val(TxtBonusAmt.Text) = 0 Then TxtBonusAmt.Text = "" Else TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
            TxtTotal.Text = Format((Val(TxtIns_Amt.Text) + Val(TxtBonusAmt.Text)), "0.00")
        End With
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
    End Sub

    Private Sub save()
        If MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.MOHAN") = MsgBoxResult.Yes Then
            ' On any error control jumps to SaveErr. On success the loop falls through to the same
            ' label, where an empty Err.Description means commit.
            On Error GoTo SaveErr
            Dim Rssk As SqlDataReader
            Rssk = SKDATA("select * from code", HeadMainCon)
            ' Any reader left open by the helper call is closed before the transaction work
            ' starts.
            If Not Rssk.IsClosed Then Rssk.Close()
            Dim BonusCon As New SqlConnection(HeadMainStr)
            BonusCon.Open()
            Dim Skcmd As New SqlCommand("Select * from sysobjects where 1=2", BonusCon)
            Rssk = Skcmd.ExecuteReader
            If Not Rssk.IsClosed Then Rssk.Close()
            Dim tr As SqlTransaction
            ' Every update and insert below runs on this one transaction, so a failure in any row
            ' rolls back all rows.
            tr = BonusCon.BeginTransaction
            Skcmd.Transaction = tr
            With Msf
                ' For each installment, the current active row is first marked deleted, with user,
                ' date and time, and then a new active row is inserted.
                For i = 1 To .Rows.Count - 2
                    StrColumn = "Active," : StrInsert = "'Y',"
                    StrColumn = StrColumn & "Schemecode," : StrInsert = StrInsert & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "Ins_Amount," : StrInsert = StrInsert & Val(CboIns_Amount.Text) & ","
                    StrColumn = StrColumn & "Bonus_Amount," : StrInsert = StrInsert & Val(.Item(i, 1)) & ","
                    StrColumn = StrColumn & "No_Ins," : StrInsert = StrInsert & Val(.Item(i, 0)) & ","
                    StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    ' The date is written as text in day/short-month/year form; the time is
                    ' unpadded hour:minute:second.
                    StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de" : StrInsert = StrInsert & "'N'"
                    ' Only rows for this scheme, installment number and amount that are not yet
                    ' deleted are marked, so earlier history rows are left as they are.
                    Skcmd.CommandText = "Update FixedAmount set De='Y',Destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where schemecode=" & Val(Trim(Mid(Trim(CboScheme.Text), InStr(Trim(CboScheme.Text), "`") + 1))) & " and No_Ins=" & Val(.Item(i, 0)) & " and Ins_Amount=" & Val(CboIns_Amount.Text) & " and isnull(De,'')<>'Y'"
                    Skcmd.ExecuteNonQuery()
                    Skcmd.CommandText = "insert into FixedAmount(" & StrColumn & ") values (" & StrInsert & ")"
                    Skcmd.ExecuteNonQuery()
                Next i
            End With
SaveErr:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                tr.Rollback()
            Else
                tr.Commit()
                MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Mohan")
                ' After a commit the form is reset through the Add handler, which reloads schemes
                ' and clears the grid.
                Call CmdAdd_Click(CmdAdd, E1)
            End If
            ' The private connection is closed on both the commit and the rollback path.
            BonusCon.Close()
        Else
            MsgBox("No Record Save")
        End If
    End Sub

    ''' <summary>
    ''' Grid edits raise this event, which keeps the bonus and total boxes current.
    ''' </summary>
    Private Sub Msf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.TextChanged
        Call calc()
    End Sub

    ''' <summary>
    ''' F1 spreads the typed bonus evenly over the installments, with rounding left to the last row.
    ''' </summary>
    Private Sub TxtBonusAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBonusAmt.KeyDown
        Dim NewAmt, TotAmt As Double
        If e.KeyCode = Keys.F1 Then
            If Val(TxtBonusAmt.Text) = 0 Then Exit Sub
            With Msf
                If .Rows.Count <= 2 Then MsgBox("Invalid Bonus Details") : Exit Sub
                ' The share is rounded to a whole number. For example, 100 over 3 rows gives 33.
                NewAmt = Format((Val(TxtBonusAmt.Text) / (.Rows.Count - 2)), "0")
                TotAmt = Val(TxtBonusAmt.Text)
                ' All data rows except the last get the share, and the running remainder shrinks
                ' with each. For example, 100 − 33 − 33 leaves 34.
                For i = 1 To .Rows.Count - 3
                    .Item(i, 1) = Val(NewAmt)
                    TotAmt = Val(TotAmt) - Val(NewAmt)
                Next i
                ' The last data row takes the remainder, so the grid still adds up to exactly the
                ' typed bonus.
                .Item(.Rows.Count - 2, 1) = Val(TotAmt)
            End With
            Call calc()
        ElseIf e.KeyCode = Keys.Enter Then
            Call calc()
            Msf.Focus()
        End If
    End Sub

    Private Sub TxtIns_Amt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIns_Amt.KeyDown
        ' Key events are swallowed so this box only shows the value set in code.
        e.Handled = True
    End Sub

    Private Sub TxtIns_Amt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIns_Amt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown
        ' Key events are swallowed so this box only shows what calc sets.
        e.Handled = True
    End Sub

    Private Sub TxtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotal.KeyPress
        e.Handled = True
    End Sub

    Private Sub CboScheme_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboScheme.SelectedIndexChanged

    End Sub
End Class
