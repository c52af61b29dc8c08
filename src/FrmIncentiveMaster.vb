' Keeps section incentive masters: each has a section name, a date range, a branch, a target
' weight and rate, and the product groups and staff linked to it. Add clears the form and reloads
' both selection grids. Enter then walks the user from the dates to the branch, section, target
' weight and rate fields. Escape on the product grid checks the chosen groups; Escape on the staff
' grid repeats the clash checks, assigns a code and calls Save, which writes header and child rows
' in one transaction on the head-office connection string. View lists the live masters, where
' Delete soft-deletes one, Ctrl+P prints and F4 exports. EntMode and TxtCode are shared across
' these steps, as are HeadMainCon and HeadTranCon, which HoConChk reopens.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Public Class FrmIncentiveMaster
    ''' <summary>
    ''' Loop index shared by Save and MsfReport_KeyDown, which walk grid and branch rows with it.
    ''' </summary>
    Dim R As Integer
    Dim PrintName As String
    Dim CollBoy As String = ""
    Dim LineCount As Integer
    Dim PrintCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double = 0
    Dim StrPass As Boolean
    Dim MultyPrint As Boolean
    ''' <summary>
    ''' Set only by HoConChk; it is True only when both head-office connections opened without
    ''' error.
    ''' </summary>
    Dim HoCon As Boolean
    ''' <summary>
    ''' Add sets this to 1; the value 2 makes FillPG, FillOP and Save take their edit branches
    ''' instead of the add branches.
    ''' </summary>
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim SlipPrint As Boolean
    Dim DefaultWt As Double
    ''' <summary>
    ''' Save builds this column list in step with StrInsert, so each column name must be appended in
    ''' the same order as its value.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Transaction opened by Save on its own connection; the exithere block commits or rolls it
    ''' back.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Public g As Int16
    Dim CUSNO As Int16

    ''' <summary>
    ''' Runs on every activation, so the size is reset and other forms are minimised each time the
    ''' user comes back to this form.
    ''' </summary>
    Private Sub FrmIncentiveMaster_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    ''' <summary>
    ''' Minimises each open form except those whose Tag is "mainform" and any form with this form's
    ''' Name.
    ''' </summary>
    Private Sub VisibleSep()
        For Each fm As Form In Application.OpenForms
            If Trim(CType(fm.Tag, String)) <> "mainform" And Trim(fm.Name) <> Me.Name Then
                fm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub FrmIncentiveMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' The timer starts first, so the date check in SkTimer_Tick runs even if the head-office check
    ''' below fails.
    ''' </summary>
    Private Sub FrmIncentiveMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SkTimer.Enabled = True
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' When DEFAULTBRANCHCODE reads as 0, active branches are listed by name. Otherwise the
        ' configured branch comes first with Rno 1 and all other active branches follow with Rno
        ' 2. For example, a value of 3 puts branch 3 at the top of the list.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        ' A failed head-office connection is only reported; the form still opens, and
        ' MsfStaff_KeyDown checks the connection again before saving.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' When MainForm's from date is later than its to date, the timer stops, a message shows and
    ''' End stops the whole application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' The form is minimised rather than closed, so the values on screen are still there when it is
    ''' brought back.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ButtonSelectSk(sender, 1)
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' EntMode must be set before cls, because FillPG and FillOP pick the add-mode lists, with
    ''' nothing selected, from it.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        ButtonSelectSk(sender, 1)
        cls()
        ' This focus call must come after cls, because FillPG and FillOP each move focus to their
        ' own grid.
        DtpFrDate.Focus()
    End Sub

    ''' <summary>
    ''' Hides both report grids and blanks the entry fields. It then reloads the product and staff
    ''' grids, whose recounts refill the count fields. TxtTargetValuePerPerson is not blanked here;
    ''' CalcStaff, reached through FillOP, recomputes it.
    ''' </summary>
    Private Sub cls()
        MsfAreaReport.Visible = False
        MsfReport.Visible = False
        TxtCode.Text = ""
        TxtNoOfPersons.Text = ""
        TxtSelectedProductGroup.Text = ""
        TxtSelectedStaff.Text = ""
        TxtTargetRsPerGm.Text = ""
        TxtTargetValue.Text = ""
        TxtTargetWt.Text = ""
        TxtTargetWtPerPerson.Text = ""
        TxtTotalProductGroup.Text = ""
        TxtTotStaff.Text = ""
        CboSectionName.Text = ""
        FillPG()
        FillOP()
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged
    End Sub

    ''' <summary>
    ''' Enter moves on to the branch only when the from date is not later than the to date;
    ''' otherwise focus stays on the to date.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            If DtpFrDate.Value > DtpToDate.Value Then
                MsgBox("Fromdate greater than Todate")
            Else
                CboBranch.Focus()
            End If
        End If
    End Sub


    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Sets all seven command buttons to the unfocused image, then gives the sender the focused
    ''' image. Pattern is not read. Str is late-bound, so it must expose an Image property.
    ''' </summary>
    Sub ButtonSelectSk(ByVal Str As Object, ByVal Pattern As Integer)
        CmdAdd.Image = CmdUnFocus.Image
        CmdEdit.Image = CmdUnFocus.Image
        CmdDelete.Image = CmdUnFocus.Image
        CmdView.Image = CmdUnFocus.Image
        CmdRateShow.Image = CmdUnFocus.Image
        CmdSave.Image = CmdUnFocus.Image
        CmdExit.Image = CmdUnFocus.Image
        Str.Image = CmdFocused.Image
    End Sub

    ''' <summary>
    ''' Pattern 1 paints the control aqua when it gets focus; any other value restores white when it
    ''' loses focus. The call is late-bound on BackColor.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' F1 reloads the branch list with the same query as Load, so branches changed since the form
    ''' opened show up.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSectionName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub C1FlexGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfProductGroup.Click
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub CboBranch_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub

    Private Sub CboSectionName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSectionName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter refuses a blank section name. F1 lists the distinct section names of live masters from
    ''' TranCon, and the F4 key sent through SendKeys drops the list open.
    ''' </summary>
    Private Sub CboSectionName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSectionName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSectionName.Text) = "" Then
                MsgBox("Invalid Section Name")
                Exit Sub
            End If
            TxtTargetWt.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboSectionName = FillComboBoxNormal(CboSectionName, "Select distinct SectionName Name from IncSecMaster where isnull(de,'')<>'Y' Order by Name", TranCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub
    ''' <summary>
    ''' Upper-cases each key as it is typed. Save also upper-cases the name, so stored section names
    ''' stay in capitals.
    ''' </summary>
    Private Sub CboSectionName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSectionName.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))

    End Sub
    Private Sub CboSectionName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSectionName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSectionName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSectionName.SelectedIndexChanged

    End Sub

    Private Sub TxtTargetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTargetWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTargetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTargetWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTargetRsPerGm.Focus()
        End If
    End Sub

    Private Sub TxtTargetWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTargetWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTargetWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTargetWt.TextChanged
    End Sub

    Private Sub TxtTargetRsPerGm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTargetRsPerGm.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Target value is weight times rate, rounded to whole rupees; for example, 500 × 12 gives
    ''' 6000. It is recomputed only when Enter is pressed here, not when the weight changes.
    ''' </summary>
    Private Sub TxtTargetRsPerGm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTargetRsPerGm.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTargetValue.Text = Format(Val(TxtTargetWt.Text) * Val(TxtTargetRsPerGm.Text), "0")
            MsfProductGroup.Focus()
        End If
    End Sub

    Private Sub TxtTargetRsPerGm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTargetRsPerGm.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Counts every data row from row 1, skipping header row 0, into the total, and counts the rows
    ''' whose Sele is exactly "Y" into the selected figure. For example, ten groups with three
    ''' ticked give 10 and 3.
    ''' </summary>
    Private Sub CalcPG()
        Dim i As Integer
        TxtTotalProductGroup.Text = ""
        TxtSelectedProductGroup.Text = ""
        With MsfProductGroup
            For i = 1 To .Rows.Count - 1
                TxtTotalProductGroup.Text = Val(TxtTotalProductGroup.Text) + 1
                If .Item(i, "Sele") = "Y" Then
                    TxtSelectedProductGroup.Text = Val(TxtSelectedProductGroup.Text) + 1
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Counts staff rows the same way as CalcPG, then derives the per-person targets from the
    ''' number of selected staff.
    ''' </summary>
    Private Sub CalcStaff()
        Dim i As Integer
        TxtTotStaff.Text = ""
        TxtSelectedStaff.Text = ""
        With MsfStaff
            For i = 1 To .Rows.Count - 1
                TxtTotStaff.Text = Val(TxtTotStaff.Text) + 1
                If .Item(i, "Sele") = "Y" Then
                    TxtSelectedStaff.Text = Val(TxtSelectedStaff.Text) + 1
                End If
            Next
        End With
        TxtNoOfPersons.Text = TxtSelectedStaff.Text
        ' The per-person weight is rounded to whole grams before the value is worked out. For
        ' example, 500 g over 3 staff gives 167 g, and at a rate of 12 that gives a value of 2004,
        ' not 2000.
        TxtTargetWtPerPerson.Text = Format(Val(TxtTargetWt.Text) / Val(TxtNoOfPersons.Text), "0")
        TxtTargetValuePerPerson.Text = Format(Val(TxtTargetWtPerPerson.Text) * Val(TxtTargetRsPerGm.Text), "0")
    End Sub

    ''' <summary>
    ''' Row 0 is the header, so keys are ignored there. Space toggles one row, Ctrl+A ticks all rows
    ''' and Ctrl+R clears all rows, each followed by a recount. Escape validates and passes on to
    ''' the staff grid, F1 reloads, and F searches. The A and R keys act only when Ctrl is the sole
    ''' modifier held.
    ''' </summary>
    Private Sub MsfProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfProductGroup.KeyDown
        Dim i As Integer = 0
        Dim rsTemp As SqlDataReader
        Dim SearchTxt As String
        With MsfProductGroup
            If .Row = 0 Then Exit Sub
            If e.KeyCode = Keys.Space Then
                i = .Row
                If UCase(Trim(.Item(i, "Sele") & "")) = "Y" Then
                    .Item(i, "Sele") = ""
                Else
                    .Item(i, "Sele") = "Y"
                End If
                CalcPG()
            ElseIf e.KeyCode = Keys.A And Control.ModifierKeys = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = "Y"
                Next : CalcPG()

            ElseIf e.KeyCode = Keys.R And Control.ModifierKeys = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = ""
                Next : CalcPG()


            ElseIf e.KeyCode = Keys.Escape Then
                CalcPG()

                ' At least one group must be ticked before focus can move on to the staff grid.
                If Val(TxtSelectedProductGroup.Text) = 0 Then
                    MsgBox("No Product Selected")
                    MsfProductGroup.Focus()
                    Exit Sub
                End If
                ' Only new masters are checked for clashes; in edit mode no check is made here.
                If EntMode = 1 Then
                    With MsfProductGroup
                        For i = 1 To .Rows.Count - 1
                            If UCase(Trim(.Item(i, "Sele") & "")) = "Y" Then

                                ' A live master counts as a clash when its FromDate to ToDate
                                ' range overlaps the new period, both ends inclusive, for the
                                ' same branch and a shared product group. The to date is checked
                                ' separately below.
                                rsTemp = SKDATA("Select * from IncSecMaster where isnull(de,'')<>'Y' and code in(Select Code from IncSecMastPG where isnull(de,'')<>'Y' and ProductGroupCode=" & Val(.Item(i, "Code") & "") & ") and FromDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ToDate>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), HeadTranCon)
                                ' Reading one row is enough to reject. The loop stops at the first
                                ' clashing group and focus stays in the product grid.
                                If rsTemp.Read = True Then
                                    MsgBox("This Product Group ( " & UCase(Trim((.Item(i, "Name") & ""))) & " )" & vbCrLf & "Already Found Another Incentive Master. Kindly Check")
                                    Exit Sub
                                End If


                                ' Second test: a live master of the same branch and group whose
                                ' range contains the new to date.
                                rsTemp = SKDATA("Select * from IncSecMaster where isnull(de,'')<>'Y' and code in(Select Code from IncSecMastPG where isnull(de,'')<>'Y' and ProductGroupCode=" & Val(.Item(i, "Code") & "") & ") and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Between FromDate and ToDate and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), HeadTranCon)
                                If rsTemp.Read = True Then
                                    MsgBox("This Product Group ( " & UCase(Trim((.Item(i, "Name") & ""))) & " )" & vbCrLf & "Already Found Another Incentive Master. Kindly Check")
                                    Exit Sub
                                End If
                            End If
                        Next
                    End With
                End If
                MsfStaff.Focus()
            ElseIf e.KeyCode = Keys.F1 Then
                FillPG()
            ElseIf e.KeyCode = Keys.F Then
                ' The search starts at the row below the current one and does not wrap. It
                ' compares the text as a case-insensitive prefix of the current column. For
                ' example, "GO" matches "GOLD CHAIN". An empty search text matches the next row.
                SearchTxt = Trim(InputBox("Find", "J.Doe"))
                For i = .Row + 1 To .Rows.Count - 1
                    If UCase(Trim(Mid$(.Item(i, .Col) & "", 1, Len(SearchTxt)))) = UCase(Trim(SearchTxt)) Then
                        .Row = i
                        .Col = .Col
                        .Focus()
                        Exit Sub
                    End If
                Next
                MsgBox("No Record Found")
            End If
        End With
    End Sub


    ''' <summary>
    ''' In edit mode, the groups already linked to TxtCode come first with Sele 'Y' and Sno 0,
    ''' followed by the other active groups with Sno 1. In add mode, all active groups are listed by
    ''' name with Sele set to a single space. Trim makes that space count as not ticked.
    ''' </summary>
    Private Sub FillPG()
        Dim con As New SqlConnection
        Dim Adp As SqlDataAdapter
        Dim Strsql As String
        Dim DS As DataSet
        con.ConnectionString = MainStr
        con.Open()
        Strsql = ""
        If EntMode = 2 Then
            Strsql = "Select  Distinct 'Y' Sele,ProductGroup Name,0 Sno,ProductGroupCode from ProductGroup where isnull(ProductGroup,'')<>'' and isnull(ProductGroupCode,'') in(select distinct isnull(ProductGroupCode,'') from " & HeadTranDB & ".Dbo.IncSecMastPG where isnull(de,'')<>'Y' and Code=" & Val(TxtCode.Text) & ") "
            Strsql = Strsql & " union "
            Strsql = Strsql & " Select  Distinct '' Sele,ProductGroup Name,1 Sno,ProductGroupCode from ProductGroup where isnull(ProductGroup,'')<>'' and isnull(Active,'')<>'N' and isnull(ProductGroupCode,'') not in(select distinct isnull(ProductGroupCode,'') from " & HeadTranDB & ".Dbo.IncSecMastPG where isnull(de,'')<>'Y' and Code=" & Val(TxtCode.Text) & ")  Order by Sno,Name "
        Else
            Strsql = "Select  Distinct ' ' Sele,ProductGroup Name,0 Sno,ProductGroupCode Code from ProductGroup where isnull(ProductGroup,'')<>'' and isnull(Active,'')<>'N'  order by Name"
        End If
        Adp = New SqlDataAdapter(Strsql, con)
        DS = New DataSet
        ' The table name ends in Node_ID, and the grid below binds to the table by that same name.
        Adp.Fill(DS, "SKPGIncentive" & Node_ID)
        con.Close()
        With MsfProductGroup
            .DataSource = Nothing
            .DataSource = DS.Tables("SKPGIncentive" & Node_ID)
            .Refresh()

            .Cols(0).Width = 50
            .Cols(1).Width = 350
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Focus()
        End With
        ' The counts are refreshed after every reload, so the selected total matches the new list.
        CalcPG()
    End Sub

    ''' <summary>
    ''' Follows the same pattern as FillPG over Operator. Blank names and operators marked deleted
    ''' or retired are left out. In edit mode, the staff already linked to TxtCode are listed first.
    ''' </summary>
    Private Sub FillOP()
        Dim con As New SqlConnection
        Dim Adp As SqlDataAdapter
        Dim Strsql As String
        Dim DS As DataSet
        con.ConnectionString = MainStr
        con.Open()
        Strsql = ""
        If EntMode = 2 Then
            Strsql = "Select  Distinct 'Y' Sele,OperName Name,0 Sno,Oper_Code Code from Operator where isnull(OperName,'')<>'' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(Oper_Code,0) in(select distinct isnull(Oper_Code,0) from " & HeadTranDB & ".Dbo.IncSecMastOP where isnull(de,'')<>'Y' and Code=" & Val(TxtCode.Text) & ") "
            Strsql = Strsql & " union "
            Strsql = Strsql & " Select  Distinct '' Sele,OperName Name,1 Sno,Oper_Code Code from Operator where isnull(OperName,'')<>'' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(Oper_Code,0) not in(select distinct isnull(Oper_Code,0) from " & HeadTranDB & ".Dbo.IncSecMastOP where isnull(de,'')<>'Y' and Code=" & Val(TxtCode.Text) & ")  Order by Sno,Name "
        Else
            Strsql = "Select  Distinct ' ' Sele,OperName Name,0 Sno,Oper_Code Code from Operator where isnull(OperName,'')<>'' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by Name"
        End If
        Adp = New SqlDataAdapter(Strsql, con)
        DS = New DataSet
        Adp.Fill(DS, "SKStaffMIncentive" & Node_ID)
        con.Close()
        With MsfStaff
            .DataSource = Nothing
            .DataSource = DS.Tables("SKStaffMIncentive" & Node_ID)
            .Refresh()

            .Cols(0).Width = 50
            .Cols(1).Width = 350
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Focus()
        End With
        ' CalcStaff also recomputes the per-person targets, so reloading the staff grid refreshes
        ' them.
        CalcStaff()
    End Sub


    ''' <summary>
    ''' The keys work as in MsfProductGroup_KeyDown. Escape here validates the whole entry and, on
    ''' success, saves it.
    ''' </summary>
    Private Sub MsfStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfStaff.KeyDown
        Dim i As Integer = 0
        Dim rsTemp As SqlDataReader
        Dim SearchTxt As String
        With MsfStaff
            If .Row = 0 Then Exit Sub
            If e.KeyCode = Keys.Space Then
                i = .Row
                If UCase(Trim(.Item(i, "Sele") & "")) = "Y" Then
                    .Item(i, "Sele") = ""
                Else
                    .Item(i, "Sele") = "Y"
                End If
                CalcStaff()
            ElseIf e.KeyCode = Keys.A And Control.ModifierKeys = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = "Y"
                Next : CalcStaff()

            ElseIf e.KeyCode = Keys.R And Control.ModifierKeys = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = ""
                Next : CalcStaff()


            ElseIf e.KeyCode = Keys.Escape Then
                CalcStaff()

                ' At least one staff member must be ticked; CalcStaff also sets NoOfPersons from
                ' this count.
                If Val(TxtSelectedStaff.Text) = 0 Then
                    MsgBox("No Staff Selected")
                    MsfStaff.Focus()
                    Exit Sub
                End If
                ' The head-office connections are reopened just before the queries and the save,
                ' so a connection dropped since Load is caught here.
                HoConChk()
                If HoCon = False Then
                    MsgBox("Head Office Not Set")
                    Exit Sub
                End If
                If EntMode = 1 Then
                    ' Section names clash only within the same branch, and only when the new
                    ' period overlaps a live master's range.
                    rsTemp = SKDATA("Select * from IncSecMaster where isnull(de,'')<>'Y' and SectionName='" & Replace(Trim(CboSectionName.Text), "'", "''") & "' and FromDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ToDate>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), HeadTranCon)
                    ' One matching row is enough to refuse the save.
                    If rsTemp.Read = True Then
                        MsgBox("This Section Name Already Found Another Incentive Master. Kindly Check")
                        Exit Sub
                    End If
                    ' Second test: a live master with the same section and branch whose range
                    ' contains the new to date.
                    rsTemp = SKDATA("Select * from IncSecMaster where isnull(de,'')<>'Y' and SectionName='" & Replace(Trim(CboSectionName.Text), "'", "''") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Between FromDate and ToDate and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), HeadTranCon)
                    If rsTemp.Read = True Then
                        MsgBox("This Section Name Already Found Another Incentive Master. Kindly Check")
                        Exit Sub
                    End If
                    With MsfProductGroup
                        For i = 1 To .Rows.Count - 1
                            If UCase(Trim(.Item(i, "Sele") & "")) = "Y" Then
                                ' The product group clash checks run again, because the dates or
                                ' branch may have changed since Escape was pressed on the product
                                ' grid.
                                rsTemp = SKDATA("Select * from IncSecMaster where isnull(de,'')<>'Y' and code in(Select Code from IncSecMastPG where isnull(de,'')<>'Y' and ProductGroupCode=" & Val(.Item(i, "Code") & "") & ") and FromDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ToDate>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), HeadTranCon)
                                If rsTemp.Read = True Then
                                    MsgBox("This Product Group ( " & UCase(Trim((.Item(i, "Name") & ""))) & " )" & vbCrLf & "Already Found Another Incentive Master. Kindly Check")
                                    Exit Sub
                                End If


                                rsTemp = SKDATA("Select * from IncSecMaster where isnull(de,'')<>'Y' and code in(Select Code from IncSecMastPG where isnull(de,'')<>'Y' and ProductGroupCode=" & Val(.Item(i, "Code") & "") & ") and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Between FromDate and ToDate and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), HeadTranCon)
                                If rsTemp.Read = True Then
                                    MsgBox("This Product Group ( " & UCase(Trim((.Item(i, "Name") & ""))) & " )" & vbCrLf & "Already Found Another Incentive Master. Kindly Check")
                                    Exit Sub
                                End If
                            End If
                        Next
                    End With
                    ' The new code is the highest code in IncSecMaster plus one, with deleted rows
                    ' included. On an empty table, max returns null, Val of "" is 0, and the code
                    ' becomes 1. In edit mode TxtCode keeps the code of the master being edited.
                    TxtCode.Text = 1
                    rsTemp = SKDATA("Select max(Code) Code  from IncSecMaster ", HeadTranCon)
                    If rsTemp.Read Then
                        TxtCode.Text = Val(rsTemp!Code & "") + 1
                    End If
                End If
                Save()

            ElseIf e.KeyCode = Keys.F1 Then
                FillOP()
            ElseIf e.KeyCode = Keys.F Then
                SearchTxt = Trim(InputBox("Find", "J.Doe"))
                For i = .Row + 1 To .Rows.Count - 1
                    If UCase(Trim(Mid$(.Item(i, .Col) & "", 1, Len(SearchTxt)))) = UCase(Trim(SearchTxt)) Then
                        .Row = i
                        .Col = .Col
                        .Focus()
                        Exit Sub
                    End If
                Next
                MsgBox("No Record Found")
            End If
        End With
    End Sub
    
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        ButtonSelectSk(sender, 1)

    End Sub

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ButtonSelectSk(sender, 1)
        Dim Qry As String = ""
        MsfAreaReport.Visible = False
        Dim con As New SqlConnection
        Dim Adp As SqlDataAdapter
        Dim DS As DataSet
        con.ConnectionString = HeadTranStr
        con.Open()
        Qry = ""
        Qry = " Select 0 Sno,SectionName,D.Code,FromDate,ToDate,Branch,TargetWt,TargetRsPerGM,TargetValue,NoOfPersons,TargetWtPerPerson,TargetValuePerPerson,"
        Qry = Qry & "(Select top 1 opername from " & MAINDB & ".dbo.Operator with (nolock) where oper_code=op.oper_code) StaffName,"
        Qry = Qry & "(Select top 1 ProductGroup from " & MAINDB & ".dbo.ProductGroup with (nolock) where ProductGroupCode=pg.ProductGroupCode) ProductGroup,"
        Qry = Qry & "OP.Oper_Code, PG.ProductGroupCode"
        Qry = Qry & "  from IncSecMaster D  with (nolock) "
        Qry = Qry & " inner join IncSecMastOP OP  with (nolock) on OP.Code=D.Code"
        Qry = Qry & " inner join IncSecMastPG PG  with (nolock) on PG.Code=D.Code"
        Qry = Qry & " where isnull(d.de,'')<>'Y' and isnull(op.de,'')<>'Y' and isnull(pg.de,'')<>'Y' Order by FromDate,SectionName,D.Code,StaffName,OP.Oper_Code,ProductGroup,PG.ProductGroupCode  "
        Adp = New SqlDataAdapter(Qry, con)
        DS = New DataSet
        Adp.Fill(DS, "SKIncMasLiness" & Node_ID)
        con.Close()
        With MsfReport
            .Visible = True
            .Top = 35
            .Left = 5
            ' The report grid is placed and sized to cover the form's working area.
            .Width = (1236 - 9)
            .Height = 575
            .DataSource = Nothing
            .DataSource = DS.Tables("SKIncMasLiness" & Node_ID)
            .Refresh()

            .Cols(0).Visible = False
            .Cols(1).Width = 350
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .AutoSizeCols()

            Dim StyYellow As CellStyle = MsfReport.Styles.Add("Yellow")
            StyYellow.BackColor = Color.Yellow
            Dim StyCyan As CellStyle = MsfReport.Styles.Add("Cyan")
            StyCyan.BackColor = Color.Cyan
            Dim StyWhite As CellStyle = MsfReport.Styles.Add("White")
            StyWhite.BackColor = Color.White
            Dim StyBlue As CellStyle = MsfReport.Styles.Add("Blue")
            StyBlue.BackColor = Color.MediumPurple
            Dim StyGreen As CellStyle = MsfReport.Styles.Add("Green")
            StyGreen.BackColor = Color.LimeGreen
            Dim StyRose As CellStyle = MsfReport.Styles.Add("Rose")
            StyRose.BackColor = Color.DeepPink
            Dim StyGray As CellStyle = MsfReport.Styles.Add("Gray")
            StyGray.BackColor = Color.LightGray
            Dim StyOrange As CellStyle = MsfReport.Styles.Add("Orange")
            StyOrange.BackColor = Color.Orange
            Dim j As Integer = 0
            For i As Integer = 1 To .Rows.Count - 1
                If Val(.Item(i, "Sno")) = 0 Then
                    For j = 0 To .Cols.Count - 1
                    Next
                End If
            Next
            .Focus()
        End With
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ButtonSelectSk(sender, 1)


    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        ButtonSelectSk(sender, 1)

    End Sub

    Private Sub CmdRateShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRateShow.Click
        ButtonSelectSk(sender, 1)


    End Sub

    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim PrnCusCode As Double
    Dim b As String
    Dim camt As Double = 0
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double

    ''' <summary>
    ''' Asks for confirmation and then writes everything through one command on one transaction. In
    ''' edit mode the old rows for the code are soft-deleted first, and new header, group and staff
    ''' rows are then inserted under the same code.
    ''' </summary>
    Private Sub Save()
        Dim Conn As SqlConnection
        Dim rsvoucher As SqlDataReader = Nothing

        If EntMode = 1 Then
            SkCon = MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.DOE")
        End If
        If EntMode = 2 Then
            SkCon = MsgBox("Do You Want Edit", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.DOE")
        End If
        ' SkCon holds the MsgBox result as a string and is compared with vbYes through implicit
        ' conversion.
        If SkCon = vbYes Then

            ' Any runtime error from here jumps to exithere, which uses Err.Description to tell
            ' failure from success.
            On Error GoTo exithere

            Conn = New SqlClient.SqlConnection(HeadTranStr)
            Conn.Open()
            Dim command As SqlClient.SqlCommand
            Dim rsObjects As SqlClient.SqlDataReader
            ' This query returns no rows. Its reader is closed before the transaction starts,
            ' because an open reader on the connection would block the commands that follow.
            command = New SqlClient.SqlCommand("Select * from sysobjects where 1=2", Conn)
            rsObjects = command.ExecuteReader()
            If rsObjects.IsClosed = False Then rsObjects.Close()
            TRANS = Conn.BeginTransaction
            command.Transaction = TRANS


            If EntMode = 2 Then
                Dim cmd As New SqlCommandBuilder
                Dim Adp As New SqlDataAdapter
                Dim dt As New DataTable
                Dim conn1 As New SqlConnection
                conn1.ConnectionString = HeadMainStr
                conn1.Open()
                Dim SrStr As String = ""
                dt = New DataTable
                ' The branch list is read on its own HeadMainStr connection, outside the
                ' transaction.
                Adp = New SqlDataAdapter("Select * from branch Order by BranchCode", conn1)
                cmd = New SqlCommandBuilder(Adp)
                Adp.Fill(dt)
                conn1.Close()
                ' Builds one "BRn=''," entry per non-zero branch code. For example, branches 1, 2
                ' and 5 give "BR1='',BR2='',BR5='',". The updates below clear those columns along
                ' with Transfered.
                For R = 0 To dt.Rows.Count - 1
                    If Val(dt.Rows(R)("BranchCode") & "") <> 0 Then
                        SrStr = SrStr & "BR" & Val(dt.Rows(R)("BranchCode") & "") & "='',"
                    End If
                Next
                ' Soft-delete: the rows are marked De='Y' with the deleting user's code and time,
                ' and they stay in the table.
                command.CommandText = "update IncSecMaster set Transfered='',"
                command.CommandText = command.CommandText & SrStr
                command.CommandText = command.CommandText & "De='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Code=" & Val(TxtCode.Text)
                command.ExecuteNonQuery()
                command.CommandText = "update IncSecMastPG set Transfered='',"
                command.CommandText = command.CommandText & SrStr
                command.CommandText = command.CommandText & "De='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Code=" & Val(TxtCode.Text)
                command.ExecuteNonQuery()
                command.CommandText = "update IncSecMastOP set Transfered='',"
                command.CommandText = command.CommandText & SrStr
                command.CommandText = command.CommandText & "De='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Code=" & Val(TxtCode.Text)
                command.ExecuteNonQuery()
            End If

            ' The header columns are added to StrColumn in the same order as their values in
            ' StrInsert; each value text is single-quoted or bare to match its column.
            StrColumn = "SectionName,"
            StrInsert = "'" & Replace(UCase(Trim(CboSectionName.Text)), "'", "''") & "',"


            StrColumn = StrColumn & "FromDate,"
            StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "ToDate,"
            StrInsert = StrInsert & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "TargetWt,"
            ' Each number has a fixed format: weight to 3 decimals, rate to 2, the total value as
            ' a whole number and the per-person value to 2 decimals.
            StrInsert = StrInsert & "" & Format(Val(TxtTargetWt.Text), "0.000") & ","

            StrColumn = StrColumn & "TargetRsPerGM,"
            StrInsert = StrInsert & "" & Format(Val(TxtTargetRsPerGm.Text), "0.00") & ","

            StrColumn = StrColumn & "TargetValue,"
            StrInsert = StrInsert & "" & Format(Val(TxtTargetValue.Text), "0") & ","

            StrColumn = StrColumn & "NoOfPersons,"
            StrInsert = StrInsert & "" & Val(TxtNoOfPersons.Text) & ","

            StrColumn = StrColumn & "TargetWtPerPerson,"
            StrInsert = StrInsert & "" & Format(Val(TxtTargetWtPerPerson.Text), "0.000") & ","

            StrColumn = StrColumn & "TargetValuePerPerson,"
            StrInsert = StrInsert & "" & Format(Val(TxtTargetValuePerPerson.Text), "0.00") & ","

            StrColumn = StrColumn & "Code,"
            StrInsert = StrInsert & "" & Val(Trim(TxtCode.Text)) & ","

            StrColumn = StrColumn & "updated,"
            ' The date is written as dd/MMM/yyyy and the time as unpadded H:M:S, so 9:05:07 is
            ' stored as "9:5:7".
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "upstaff"
            ' upstaff records the user name text, while the delete updates record the numeric user
            ' code in destaff.
            StrInsert = StrInsert & "'" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "'"

            command.CommandText = "insert into IncSecMaster(" & StrColumn & ") values (" & StrInsert & ")"
            command.ExecuteNonQuery()

            ' One IncSecMastPG row is inserted per ticked group, using the grid's Code column.
            With MsfProductGroup
                For R = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(R, "Sele") & "")) = "Y" Then
                        StrColumn = "Code,"
                        StrInsert = "" & Val(TxtCode.Text) & ","

                        StrColumn = StrColumn & "ProductGroupCode,"
                        StrInsert = StrInsert & "" & Val(Trim(.Item(R, "Code") & "")) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "upstaff"
                        StrInsert = StrInsert & "'" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "'"

                        command.CommandText = "insert into IncSecMastPG(" & StrColumn & ") values (" & StrInsert & ")"
                        command.ExecuteNonQuery()
                    End If
                Next
            End With

            ' One IncSecMastOP row is inserted per ticked staff member, using the grid's Code
            ' column.
            With MsfStaff
                For R = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(R, "Sele") & "")) = "Y" Then
                        StrColumn = "Code,"
                        StrInsert = "" & Val(TxtCode.Text) & ","

                        StrColumn = StrColumn & "Oper_Code,"
                        StrInsert = StrInsert & "" & Val(Trim(.Item(R, "Code") & "")) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "upstaff"
                        StrInsert = StrInsert & "'" & Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''") & "'"

                        command.CommandText = "insert into IncSecMastOP(" & StrColumn & ") values (" & StrInsert & ")"
                        command.ExecuteNonQuery()
                    End If
                Next
            End With

' Success reaches this label by falling through, so an empty Err.Description means every statement
' ran.
exithere:
            If Trim(Err.Description) <> "" Then
                MsgBox(Err.Description)
                ' A transaction that was committed or rolled back has no Connection, so this test
                ' skips one left over from an earlier save.
                If TRANS IsNot Nothing AndAlso TRANS.Connection IsNot Nothing Then TRANS.Rollback()
                If Conn IsNot Nothing Then Conn.Close()
                Exit Sub
            Else
                TRANS.Commit()
                Conn.Close()
                MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
                ' CmdView refreshes the report, then CmdAdd resets the form for a new entry; cls
                ' hides the report again, so the form ends up on a blank entry.
                CmdView_Click(CmdView, SKClick)
                CmdAdd_Click(CmdAdd, SKClick)
            End If
        End If
    End Sub

    Private Sub MsfStaff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfStaff.Click
    End Sub
    ''' <summary>
    ''' Closes and reopens both shared head-office connections using the configured strings. HoCon
    ''' becomes True only after both open. Any error shows its message and leaves HoCon False for
    ''' the caller to check.
    ''' </summary>
    Private Sub HoConChk()
        On Error GoTo Herr
        HoCon = False
        If HeadMainCon.State <> ConnectionState.Closed Then
            HeadMainCon.Close()
        End If
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()

        If HeadTranCon.State <> ConnectionState.Closed Then
            HeadTranCon.Close()
        End If
        HeadTranCon.ConnectionString = HeadTranStr
        HeadTranCon.Open()
        HoCon = True

        Exit Sub
Herr:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Escape hides the report and starts a new entry. Delete removes the master on the selected
    ''' row. Ctrl+P prints and F4 exports to Excel.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        Dim i As Integer
        Dim tit As String

        With MsfReport
            If e.KeyCode = Keys.Enter Then
            ElseIf e.KeyCode = Keys.Escape Then
                MsfReport.Visible = False
                CmdAdd_Click(CmdAdd, SKClick)
            ElseIf e.KeyCode = Keys.Delete Then
                ' The confirmation comes before the row check, so it is shown even when the header
                ' row is selected.
                If MsgBox("Are You Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.No Then
                    Exit Sub
                End If

                If .Row <= 0 Then Exit Sub
                i = 0

                With MsfReport
                    ' Any row of a master carries its code, so deleting from any one of its staff
                    ' or group rows removes the whole master.
                    i = .Row
                    If Val(.Item(i, "Code") & "") <= 0 Then
                        MsgBox("Invalid Section")
                        Exit Sub
                    End If
                    TxtCode.Text = Val(.Item(i, "Code") & "")
                End With
                Dim cmd As New SqlCommandBuilder
                Dim Adp1 As New SqlDataAdapter
                Dim dt As New DataTable
                Dim conn1 As New SqlConnection
                conn1.ConnectionString = HeadMainStr
                conn1.Open()
                Dim SrStr As String = ""
                dt = New DataTable
                Adp1 = New SqlDataAdapter("Select * from branch Order by BranchCode", conn1)
                cmd = New SqlCommandBuilder(Adp1)
                Adp1.Fill(dt)
                conn1.Close()
                For R = 0 To dt.Rows.Count - 1
                    If Val(dt.Rows(R)("BranchCode") & "") <> 0 Then
                        SrStr = SrStr & "BR" & Val(dt.Rows(R)("BranchCode") & "") & "='',"
                    End If
                Next
                ' Groups are soft-deleted first, then staff, then the header, each only if the
                ' update before it returned True. The three calls are separate, with no shared
                ' transaction.
                If SKCREATE("update IncSecMastPG set Transfered=''," & SrStr & "De='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Code=" & Val(TxtCode.Text), HeadTranCon) Then
                    If SKCREATE("update IncSecMastOP set Transfered=''," & SrStr & "De='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Code=" & Val(TxtCode.Text), HeadTranCon) Then

                        If SKCREATE("update IncSecMaster set Transfered=''," & SrStr & "De='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Code=" & Val(TxtCode.Text), HeadTranCon) Then
                            ' The report is rebuilt only after all three updates succeed, so the
                            ' deleted master drops out of the list.
                            CmdView_Click(CmdView, SKClick)
                        Else
                            MsgBox("Failed Kindly ReTry")
                        End If
                    Else
                        MsgBox("Failed Kindly ReTry")
                    End If
                Else
                    MsgBox("Failed Kindly ReTry")
                End If
            ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
                tit = ""
                tit = "SECTION INCENTIVE MASTER as on " & Now.ToString("dd/MMM/yyyy")
                ' The grid is fitted to the page width, and the preview, page setup and print
                ' dialogs are shown. The two tabs in the footer put the page count in its
                ' right-hand section.
                .PrintGrid("SECTIONINCENTIVEMASTER", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, tit, vbTab & vbTab & "Page {0} of {1}")
            ElseIf e.KeyCode = Keys.F4 Then
                Dim FIL1 As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
                Dim FName As String = ""
                FIL1.Filter = "(*.xls)|*.xls"
                If FIL1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    FName = FIL1.FileName
                End If
                FIL1.Dispose()
                ' A cancelled dialog leaves FName empty, so nothing is exported.
                If Trim(FName) = "" Then
                    MsgBox("InValid File")
                    Exit Sub
                End If
                ' The file is written, including fixed cells, before Excel is looked for, so it
                ' stays on disk even when Excel cannot be started.
                MsfReport.SaveExcel(FName, "SECTIONINCENTIVEMASTER", FileFlags.IncludeFixedCells)
                Dim ObjExcel As Object = StartExcel()
                ' StartExcel returning Nothing is read here as Excel not being available; the
                ' saved file is then not opened.
                If ObjExcel Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ObjExcel.Workbooks.Open(FName)
                ObjExcel.Visible = True
            End If
        End With
    End Sub
End Class
