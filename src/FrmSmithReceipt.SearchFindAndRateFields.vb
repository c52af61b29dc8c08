' Party selection and lookup for a smith receipt, plus the rate, total and password-gated cell
' editing around it. Choosing a metal in CboMetal reloads the party combo from the account and
' customer tables. The TxtSearchParty text box opens an MsfFilters popup, and a picked row is
' written into CmbParty as "Name`Code" before CmbParty_KeyDown runs. CboFind parses the same
' backtick format to load a record into MsfShow through FillView. The SearchFilter flag, set only
' while TxtSearchParty has focus, decides whether typing there queries the database.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub CboMetal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter reloads parties whose customer Category contains the metal word; DIAMONDS
            ' searches '%DIAMOND%', so the singular and plural forms both match.
            If Trim(CboMetal.Text) = "GOLD" Then
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') like '%GOLD%' Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "SILVER" Then
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') like '%SILVER%' Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "DIAMONDS" Then
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') like '%DIAMOND%' Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "STONE" Then
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') like '%STONE%' Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "OTHERS" Then
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') like '%OTHERS%' Order By B.CusName", TranCon, "", 1)
            Else
                ' For any other metal text the pattern is a fixed literal with no wildcards, so
                ' only a Category exactly equal to it is listed.
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') like 'fsgnfgjknfg' Order By B.CusName", TranCon, "", 1)
            End If
            CmbParty.Focus()
        End If
    End Sub
    Private Sub CboMetal_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        ' Filters on the metal's first letter in AcHeadMaster.Metals, e.g. "GOLD" gives 'G'; a
        ' later Enter in CboMetal replaces this list with the Category-based one above.
        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Mid(Trim(CboMetal.Text), 1, 1) & "' Order By B.CusName", TranCon, "", 1)
    End Sub
    Private Sub SkTimer_Tick(sender As System.Object, e As System.EventArgs) Handles SkTimer.Tick
        TxtEstTime.Text = Date.Now.ToLongTimeString
    End Sub
    Private Sub MsfShow_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MsfShow.KeyPress
        ' Swallows every typed character, so MsfShow cannot be edited from the keyboard.
        e.Handled = True
    End Sub
    Private Sub TxtRate_Enter(sender As Object, e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The product is rounded to a whole number before two decimals are shown, e.g. rate
            ' 5234.5 × pure weight 10.25 = 53653.625 → "53654" → "53654.00".
            TxtTotalAmt.Text = Format(Val(Format(Val(TxtRate.Text) * Val(TxtPureWt.Text), "0")), "0.00")
        End If
    End Sub
    Private Sub TxtRate_Leave(sender As Object, e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRate_TextChanged(sender As Object, e As System.EventArgs) Handles TxtRate.TextChanged
    End Sub
    Private Sub TxtTotalAmt_Enter(sender As Object, e As System.EventArgs) Handles TxtTotalAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotalAmt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter saves directly; every other key is marked handled, and KeyPress below discards
            ' characters, so the total can only be changed through the rate.
            cmdSave_Click(cmdSave, e)
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub TxtTotalAmt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalAmt.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtTotalAmt_Leave(sender As Object, e As System.EventArgs) Handles TxtTotalAmt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbParty_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub

    Private Sub CboMethod_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboMethod.KeyDown

    End Sub
    Private Sub MsfDetails_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfDetails.MouseDoubleClick

        With MsfDetails
            ' Column 6 stays locked until the edit password is entered.
            If .Col = 6 Then
                MsgMessage = "Enter Password"
                MsgTitle = "M.Raman"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' The mask is cleared after the dialog closes, so later uses of the shared message
                ' box show plain text.
                FrmMsgBox.TxtInput.PasswordChar = vbNullString
                ' Comparison is trimmed and case-insensitive against the EDITPASSWORD parameter;
                ' once unlocked, column 6 stays editable, since nothing in this code locks it
                ' again.
                If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
                    .Cols(6).AllowEditing = True
                Else
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            Else
            End If
        End With
    End Sub
    Private Sub CboMethod_Leave(sender As Object, e As System.EventArgs) Handles CboMethod.Leave
        With MsfDetails
            ' Once column 6 is unlocked, leaving CboMethod blanks columns 7 through 11 of the
            ' current row.
            If .Cols(6).AllowEditing = True Then
                .Item(.Row, 7) = ""
                .Item(.Row, 8) = ""
                .Item(.Row, 9) = ""
                .Item(.Row, 10) = ""
                .Item(.Row, 11) = ""
            End If
        End With
    End Sub
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        RadioNew_Click(RadioNew, SKClick)
    End Sub

    Private Sub MsfOrder_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MsfOrder.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfOrder.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' Copies the chosen order's column 3 into Msf column 22 and its column 5 into column
            ' 23; Val turns an empty cell into 0.
            Msf.Item(Msf.Row, 22) = MsfOrder.Item(MsfOrder.Row, 3) & ""
            Msf.Item(Msf.Row, 23) = Val(MsfOrder.Item(MsfOrder.Row, 5) & "")
            ' The same Enter key is forwarded to Msf so it carries on as though Enter had been
            ' pressed there.
            Msf_KeyDown(Msf, e)
            Msf.Focus()
            MsfOrder.Visible = False
        End If
    End Sub
    Private Sub TxtSearchParty_Enter(sender As Object, e As System.EventArgs) Handles TxtSearchParty.Enter
        BackColorSk(sender, 1)
        ' TextChanged runs a search only while this flag is set, i.e. while the user is typing in
        ' the box.
        SearchFilter = True
    End Sub
    Private Sub TxtSearchParty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchParty.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfFilters.Visible = False
        ElseIf e.KeyCode = Keys.Down Then
            MsfFilters.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Row 0 is the header, so a count above 1 means there is at least one match to take.
            If MsfFilters.Rows.Count > 1 Then
                ' Builds the "Name`Code" text that CmbParty_KeyDown expects, taking the name from
                ' column 2 and the numeric code from column 3.
                CmbParty.Text = MsfFilters.Item(MsfFilters.Row, 2) & "`" & Val(MsfFilters.Item(MsfFilters.Row, 3) & "")
                CmbParty_KeyDown(CmbParty, e)
                MsfFilters.Visible = False
            Else
            End If
        End If
    End Sub
    Private Sub TxtSearchParty_Leave(sender As Object, e As System.EventArgs) Handles TxtSearchParty.Leave
        BackColorSk(sender, 0)
        SearchFilter = False
    End Sub
    Private Sub TxtSearchParty_TextChanged(sender As Object, e As System.EventArgs) Handles TxtSearchParty.TextChanged
        With MsfFilters
            ' Text set from code while the box does not have focus, such as after a pick in
            ' MsfFilters, only hides the popup.
            If SearchFilter = False Then .Visible = False : Exit Sub
            .Top = 100
            .Width = 550
            .Height = 225
            .Left = 20
            ' The grid is hidden while it is rebuilt and shown again once the rows are numbered.
            .Visible = False
            Dim ConSrc As New SqlConnection
            ConSrc.ConnectionString = MainStr
            Dim SqlSrc As String = ""
            Dim DaFilters As SqlDataAdapter
            Dim DsFil As DataSet
            SqlSrc = "Select 0 SNo,Oper_SHName Smith,CusName SmithName,CusCode From Customer "
            ' Prefix match on full name or short name; empty text makes the pattern just '%',
            ' which lists every party for the metal.
            SqlSrc = SqlSrc & " where isnull(de,'')<>'Y' and (CusName Like @Search + '%' or Oper_SHName Like @Search + '%') "
            ' Limits the results to accounts whose metal code matches the active metal named in
            ' CboMetal.
            SqlSrc = SqlSrc & " and  CusCode in(select CusCode from " & TRANDB & ".Dbo.AcHeadMaster Where isnull(de,'')<>'Y' and metals=(select top 1 MetalCode from Metal where MetalName=@MetalName and isnull(Active,'')<>'N'))"
            DaFilters = New SqlDataAdapter(SqlSrc, ConSrc)
            DaFilters.SelectCommand.Parameters.AddWithValue("@Search", TxtSearchParty.Text)
            DaFilters.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            DsFil = New DataSet
            ' The table name carries Node_ID, keeping it distinct per node.
            DaFilters.Fill(DsFil, "SKFilters" & Node_ID)
            .DataSource = Nothing
            .DataSource = DsFil.Tables("SKFilters" & Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 100
            .Cols(2).Width = 350
            ' CusCode is kept but hidden so Enter can still read the code from column 3.
            .Cols(3).Visible = False
            .Refresh()
            Dim i As Integer = 0
            ' The query returns 0 for SNo, so rows are renumbered from 1, skipping header row 0.
            For i = 1 To .Rows.Count - 1
                .Item(i, 0) = i
            Next
            .Visible = True
        End With
    End Sub

    Private Sub MsfFilters_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MsfFilters.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfFilters.Visible = False
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            CmbParty.Text = MsfFilters.Item(MsfFilters.Row, 2) & "`" & Val(MsfFilters.Item(MsfFilters.Row, 3) & "")
            CmbParty_KeyDown(CmbParty, e)
            ' Focus is in the grid, so SearchFilter is false and this assignment hides the popup
            ' instead of searching again.
            TxtSearchParty.Text = Trim(MsfFilters.Item(MsfFilters.Row, 2) & "")
            MsfFilters.Visible = False
        End If
    End Sub
    Private Sub CboFind_Enter(sender As Object, e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboFind_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            FindResult = ""
            PanelFind.Visible = False
            MsfShow.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            PanelFind.Visible = False
            Dim Id As Double
            ' Takes the number after the backtick, e.g. "ABC`125" gives 125; with no backtick
            ' InStr returns 0, the whole text goes to Val, and "ABC" gives 0.
            Id = Val(Trim(Mid(CboFind.Text, InStr(Trim(CboFind.Text), "`") + 1)))
            ' A zero Id covers both a missing code and a non-numeric one, and FillView is not
            ' called.
            If Not Id = 0 Then
                FillView(Id)
                ' After loading, focus goes to MsfShow at column 2.
                MsfShow.Col = 2
                MsfShow.Focus()
            Else
                MsgBox("Invalid Smith")
            End If
        End If
    End Sub
    Private Sub CboFind_Leave(sender As Object, e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub MsfDetails_Click(sender As Object, e As System.EventArgs) Handles MsfDetails.Click

    End Sub

    Private Sub PanelFind_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles PanelFind.Paint

    End Sub
End Class
