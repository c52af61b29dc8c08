' Handles focus, key and selection events for the saving-name report's entry controls. Entering a
' control enlarges it and colours it aqua, and leaving the name list shrinks it back, turns it
' white and hides the customer panel. Enter moves focus from scheme to branch to pending months.
' F1 and Alt+1 refill the scheme or branch pick lists through FillListView, with SQL chosen by
' company code and HeadOffice. Selecting a row in LstSavNo reads a customer code from the row text
' and shows that customer's details in cusflx, using the shared MainCon connection and MainForm's
' command and reader.
Imports System.Data.SqlClient
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides cusflx here because only the LstSavNo selection handler makes it visible.
    ''' </summary>
    Private Sub LstSavName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSavName.Leave
        LstSavName.Height = 158
        cusflx.Visible = False
        LstSavName.BackColor = Color.White
    End Sub
    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        CboScheme.Height = 164
        CboScheme.BackColor = Color.Aqua
    End Sub
    ''' <summary>
    ''' Enter moves on to CboBranch. F1 replaces CboScheme with what FillListView returns for active
    ''' schemes.
    ''' </summary>
    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' isnull(Active,'') keeps rows whose Active is null. Only rows explicitly marked 'N'
            ' are left out.
            CboScheme = FillListView(CboScheme, 550, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'", MainCon, "ALL                 SCHEME NAME")
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        CboBranch.Height = 245
        CboBranch.BackColor = Color.Aqua
    End Sub
    ''' <summary>
    ''' Enter moves on to TxtPendingMonths. F1 picks one branch query by company code, and Alt+1
    ''' uses a slightly different set of rules.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPendingMonths.Focus()
        ElseIf e.KeyCode = Keys.F1 Then

            ' Compares trimmed, upper-cased codes. This group sees only the branch codes listed in
            ' the MULTYBRANCHCODE parameter text, or Val(DefaultBranch) when that text is blank.
            ' For example, "3,7" gives in(3,7), and a blank parameter with DefaultBranch "5" gives
            ' in(5).
            If UCase(Trim(compcode)) = UCase(Trim("SRR95")) Or UCase(Trim(compcode)) = UCase(Trim("SRR96")) Or UCase(Trim(compcode)) = UCase(Trim("SRR97")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRRAJ")) Or UCase(Trim(compcode)) = UCase(Trim("SRRAS")) Or UCase(Trim(compcode)) = UCase(Trim("SRR99")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRRAA")) Or UCase(Trim(compcode)) = UCase(Trim("SRR09")) Or UCase(Trim(compcode)) = UCase(Trim("SRR13")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRR14")) Or UCase(Trim(compcode)) = UCase(Trim("SRR15")) Or UCase(Trim(compcode)) = UCase(Trim("SRR16")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRR17")) Or UCase(Trim(compcode)) = UCase(Trim("SRR19")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRR20")) Or UCase(Trim(compcode)) = UCase(Trim("SRR21")) Or UCase(Trim(compcode)) = UCase(Trim("SRR22")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRR23")) Or UCase(Trim(compcode)) = UCase(Trim("SRR72")) Or UCase(Trim(compcode)) = UCase(Trim("SRRAT")) Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL BRANCH NAME")

            ElseIf UCase(Trim(compcode)) = UCase(Trim("SRR18")) Then
                ' Shows only the branch whose compcode matches, with single quotes doubled so the
                ' code stays inside the SQL literal. The "=" subquery must return at most one row,
                ' or SQL Server raises an error.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL BRANCH NAME")
            ElseIf UCase(Trim(compcode)) = UCase(Trim("SRR88")) Then
                ' Lists every active branch but passes an empty title where the other cases pass
                ' "ALL BRANCH NAME".
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")

            ElseIf HeadOffice = False Then
                ' A non-head-office login sees only its own branch.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL BRANCH NAME")
            Else
                ' A head-office login sees every active branch.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL BRANCH NAME")
            End If


        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then

            If UCase(Trim(compcode)) = UCase(Trim("SRR95")) Or UCase(Trim(compcode)) = UCase(Trim("SRR96")) Or UCase(Trim(compcode)) = UCase(Trim("SRR97")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRRAJ")) Or UCase(Trim(compcode)) = UCase(Trim("SRRAS")) Or UCase(Trim(compcode)) = UCase(Trim("SRR99")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRRAA")) Or UCase(Trim(compcode)) = UCase(Trim("SRR09")) Or UCase(Trim(compcode)) = UCase(Trim("SRR13")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRR14")) Or UCase(Trim(compcode)) = UCase(Trim("SRR15")) Or UCase(Trim(compcode)) = UCase(Trim("SRR16")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRR17")) Or UCase(Trim(compcode)) = UCase(Trim("SRR19")) Or UCase(Trim(compcode)) = UCase(Trim("SRR20")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRR21")) Or UCase(Trim(compcode)) = UCase(Trim("SRR22")) Or UCase(Trim(compcode)) = UCase(Trim("SRR23")) _
            Or UCase(Trim(compcode)) = UCase(Trim("SRR72")) Or UCase(Trim(compcode)) = UCase(Trim("SRRAT")) Then

                ' Unlike F1, a non-blank parameter list also gets the default branch appended. For
                ' example, "3,7" with DefaultBranch "5" gives in(3,7,5).
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "ALL BRANCH NAME")

            ElseIf HeadOffice = False Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL BRANCH NAME")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL BRANCH NAME")
            End If
        End If

    End Sub


    Private Sub LstSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSavNo.Enter
        LstSavNo.BackColor = Color.Aqua

    End Sub

    ''' <summary>
    ''' Fires for both selection and deselection. The panel is placed over the list area at 545 by
    ''' 165 and cleared each time.
    ''' </summary>
    Private Sub LstSavNo_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles LstSavNo.ItemSelectionChanged

        Dim Itmstr As String = ""
        With cusflx
            .Visible = True
            .Width = 545
            .Height = 165
            .Top = 3
            .Left = 4
            .Clear()
            ' The customer code is the text after the first backtick in the row's first column.
            ' For "RAVI`123", InStr gives 5 and Mid starts at 6, giving 123. With no backtick,
            ' InStr returns 0 and the whole text is read. A zero or non-numeric code leaves the
            ' panel visible and empty.
            If Val(Trim(Mid(LstSavNo.Items(e.ItemIndex).SubItems(0).Text, InStr(Trim(LstSavNo.Items(e.ItemIndex).SubItems(0).Text), "`") + 1))) = 0 Then
                Exit Sub
            End If
            ' Val turns the code into a number, so only digits reach the SQL text.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(LstSavNo.Items(e.ItemIndex).SubItems(0).Text, InStr(Trim(LstSavNo.Items(e.ItemIndex).SubItems(0).Text), "`") + 1))) & "", MainCon)
            ' The shared connection is closed first because Open on an already-open connection
            ' throws.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then
                MainForm.StrSql.Connection.Close()
            End If
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' R counts the customer rows read, so an unknown code can be reported after the loop.
            R = 0
            While MainForm.RSS.Read
                ' The panel is cleared on each row, so if several rows match, only the last one's
                ' details remain. The customer name becomes the 500-wide column header.
                .Clear()
                .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                Itmstr = ""
                ' Each field becomes its own line, and only when it is non-blank after trimming. A
                ' null turns into "" through the & "" concatenation.
                Itmstr = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                If Trim(Itmstr) <> "" Then .Items.Add(Trim(Itmstr))
                Itmstr = ""
                Itmstr = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                If Trim(Itmstr) <> "" Then .Items.Add(Trim(Itmstr))
                Itmstr = ""
                Itmstr = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                If Trim(Itmstr) <> "" Then .Items.Add(Trim(Itmstr))
                Itmstr = ""
                Itmstr = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                If Trim(Itmstr) <> "" Then .Items.Add(Trim(Itmstr))
                Itmstr = ""
                Itmstr = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                If Trim(Itmstr) <> "" Then .Items.Add(Trim(Itmstr))
                Itmstr = ""
                Itmstr = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                If Trim(Itmstr) <> "" Then .Items.Add(Trim(Itmstr))
                Itmstr = ""
                Itmstr = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                If Trim(Itmstr) <> "" Then .Items.Add(Trim(Itmstr))
                Itmstr = ""
                ' City and pincode share one line, joined by three spaces. Trim drops the padding
                ' when one of them is blank, and the line is skipped when both are blank.
                Itmstr = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & _
               IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                If Trim(Itmstr) <> "" Then .Items.Add(Trim(Itmstr))
                Itmstr = ""
                Itmstr = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                If Trim(Itmstr) <> "" Then .Items.Add(Trim(Itmstr))
                Itmstr = ""
                Itmstr = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                If Trim(Itmstr) <> "" Then .Items.Add(Trim(Itmstr))
                R = R + 1
            End While
            ' When no customer row was found, the user is warned and focus goes back to the number
            ' list.
            If R = 0 Then MsgBox("Party Name Invalid") : LstSavNo.Focus()
        End With
    End Sub
End Class
