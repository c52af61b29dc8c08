' Drives a purchase-detail report form: it highlights the focused filter controls, moves focus on
' Enter, reloads filter lists on F1, builds and shows a weight summary, and saves a purchase from
' a selected grid row. Enter moves focus from CboCashCounter to CboMetal to CmdView, from
' CboBranch to DtpFrDate, and from CmbParty to DtpTranDate to CboTaxType. Button1 sums
' MeltingProcess weights into a per-node table SLIPDET plus Node_ID, reads that table back and
' binds it to MsfReport. CboTaxType then checks its own text, the party and the current MsfReport
' row before it calls SaveDPurchase, so the grid must be loaded and a row chosen first.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Partial Public Class FrmPurchaseDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late-bound, so any control with a backcolor property works. Pattern 1 gives Aqua and
    ''' any other value gives White; the Enter handlers pass 1 and the Leave handlers pass 0.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboMetal.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Rows with a null Active count as active because isnull maps them to an empty string.
            ' The refilled combo is assigned back, and its first item is then selected so that a
            ' non-empty list never leaves the text blank.
            CboCashCounter = FillComboBoxNormal(CboCashCounter, "Select Distinct CashCounter Name from CashCounter where isnull(Active,'')<>'N' Order by Name", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
            End If
        End If
    End Sub
    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk((sender), 1)
    End Sub
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Unlike the cash counter refill, no item is selected afterwards, so the typed text
            ' stays as it was.
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub
    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged

    End Sub

    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged

    End Sub

    Private Sub ChkSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSummary.CheckedChanged

    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk((sender), 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' When DEFAULTBRANCHCODE reads as zero or is not numeric, Val gives 0 and the branches
            ' come alphabetically. Otherwise the default branch is ranked first: with "12", branch
            ' 12 gets Rno 1 and all others get Rno 2.
            CboBranch = FillListView((CboBranch), 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk((sender), 0)
    End Sub
    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim cStyleBig As CellStyle
        Dim cStyle As CellStyle
        Dim cStyleC As CellStyle
        Dim cStyleR As CellStyle
        Dim cStyleGrey As CellStyle
        Dim cStyleOrange As CellStyle
        Dim cStyleRed As CellStyle
        Dim cStyleGreen As CellStyle
        Dim cStyleBlue As CellStyle
        Dim cStyleYellow As CellStyle
        Dim cStyleCyan As CellStyle
        Dim cStyleRose As CellStyle
        Dim cStyleSmall As CellStyle
        Dim cStyleWhite As CellStyle
        Dim cStyleMeltingfrom As CellStyle
        Dim cStyleFtfrom As CellStyle
        Dim cStyleTounchingfrom As CellStyle
        Dim cStyleRefine995from As CellStyle
        Dim cStyleMiscissuefrom As CellStyle
        Dim cStylePcgissuefrom As CellStyle
        Dim cStyleCrnheatingfrom As CellStyle
        Dim cStyleCategory As CellStyle
        Dim cStyleBegining As CellStyle
        Dim cStyleMeltingto As CellStyle
        Dim cStylepartlysaleto As CellStyle
        Dim cStyleFullsaleto As CellStyle
        Dim cstyleClosing As CellStyle
        Dim cStyleGrandTotal As CellStyle
        Dim cStyleJama As CellStyle
        Dim cStyleJamaSmallamt As CellStyle
        Dim cStyleJamalargeamt As CellStyle
        Dim M_WareHouse_STR As String
        Dim I As Integer
        ' Val returns 0 for an empty or non-numeric label, so both cases count as not logged in.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
            MsgBox("Invalid Login Kindly Re_Login")
            Exit Sub
        End If
        ' Dates are compared as formatted days, so a difference in time of day alone is not
        ' treated as a range. Only ranges spanning more than one day need the SKAccess right.
        If Format(DtpFrDate.Value, "dd/MMM/yyyy") <> Format(DtpToDate.Value, "dd/MMM/yyyy") Then
            If SKAccess("MnuPurchaseDetails", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised for Multy Date Report")
                Exit Sub
            End If
        End If
        Dim mCashCounter As String = ""
        Dim mCCstr As String = ""
        If Trim(CboCashCounter.Text) <> "" Then
            ' Quotes are doubled so that names containing apostrophes stay valid SQL literals.
            ' "top 1" yields a single code even when names repeat.
            mCCstr = " and D.CashCounterCode=(Select top 1 CashCounterCode from " & MAINDB & ".Dbo.CashCounter where Cashcounter='" & Replace(Trim(CboCashCounter.Text), "'", "''") & "') "
        End If
        Dim Summary As String = ""
        Dim mBranchStr As String = ""
        Dim mBranchCode As String = ""
        ' Each checked item other than ALL adds the number after its backtick. For "MAIN`3", Mid
        ' from after the backtick gives "3", and Val turns it into 3, appended as "3,".
        For I = 0 To Me.CboBranch.Items.Count - 1
            If Me.CboBranch.Items(I).Checked = True Then
                If Trim(Mid(Trim(Me.CboBranch.Items(I).Text), 1, 10)) <> "ALL" Then
                    mBranchCode = mBranchCode & Val(Trim(Mid(Me.CboBranch.Items(I).Text, InStr(Trim(Me.CboBranch.Items(I).Text), "`") + 1))) & ","
                End If
            End If
        Next I
        ' An empty list leaves mBranchCode blank, so no branch filter is applied. A list such as
        ' "3,5," loses its trailing comma and becomes " and isnull(D.branch,0) in(3,5) ".
        If Trim(mBranchCode) = "" Then

        ElseIf Trim(mBranchCode) = "0" Then

        ElseIf Mid(Trim(mBranchCode), Len(Trim(mBranchCode)), 1) = "," Then
            mBranchCode = Mid(RTrim(mBranchCode), 1, Len(RTrim(mBranchCode)) - 1)
            mBranchCode = " and isnull(D.branch,0) in(" & mBranchCode & ") "
        Else

        End If
        M_WareHouse_STR = ""
        ' The remote prefix is built only when both ESTIMATESERVER and ESTIMATECODE are set. It is
        ' "[server]." plus the code plus the last four characters of TRANDB plus ".Dbo.", so with
        ' TRANDB "TRNDB0102" the suffix is "0102.Dbo.".
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            M_WareHouse_STR = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(M_WareHouse_STR) <> "" Then
                ' For this one company code, the code part of the prefix is replaced by a fixed
                ' value.
                If UCase(Trim(compcode)) = "SRRE0" Then
                    M_WareHouse_STR = "SRRB4"
                End If
                M_WareHouse_STR = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & M_WareHouse_STR
                M_WareHouse_STR = M_WareHouse_STR & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        I = 0
        Dim MainCashStr(100) As String
        Dim MainStr As String
        Dim MainCashFolder As Integer = 0
        I = 0
        If Trim(M_WareHouse_STR) <> "" Then I = 1
        MainStr = ""
        ' Each pass adds one ungrouped select, which yields a single row of sums. The result
        ' therefore holds one or two rows, joined by union all.
        For MainCashFolder = 0 To I
            MainCashStr(MainCashFolder) = ""
            If MainCashFolder = 1 Then MainCashStr(MainCashFolder) = M_WareHouse_STR
            If Trim(MainStr) <> "" Then
                MainStr = MainStr & " union all "
            End If
            MainStr = MainStr & " select "
            MainStr = MainStr & "sum(Case when isnull(ProCode,0)=4 then Weight else 0 end ) [916], "
            ' The Remark1 match must be exact, including the leading space.
            MainStr = MainStr & "sum(Case when isnull(ProCode,0)=0 and ISNULL(Remark1,'')=' PARTLY SALES' then Weight else 0 end ) LOT,"
            ' Null placeholder columns keep the column layout for report headings that have no
            ' source data here.
            MainStr = MainStr & "Null [DLR,RTN],Null FT,Null [995],"
            MainStr = MainStr & "sum(Case when isnull(ProCode,0)=1 then Weight else 0 end ) MELTING, "
            MainStr = MainStr & "sum(Case when isnull(ProCode,0)=28 then Weight else 0 end ) [ST.MELTING],Null KATCHA"
            ' Only the first select carries INTO, so it alone sets the new table's columns. The
            ' union all then appends the remote row under them.
            If MainCashFolder = 0 Then
                MainStr = MainStr & " into " & RepTranDB & ".Dbo.SLIPDET" & Trim(Node_ID) & " "
            End If
            ' On the first pass MainCashStr(0) is empty, so the table is unqualified and resolves
            ' in TranCon's database. Rows with de set to 'Y' are excluded.
            MainStr = MainStr & " from " & MainCashStr(MainCashFolder) & "MeltingProcess D where isnull(de,'')<>'Y' "
            If Trim(CboMetal.Text) <> "" Then
                ' The metal name is quoted the same way as the cash counter, and the filter is
                ' repeated on each pass.
                MainStr = MainStr & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            End If
            MainStr = MainStr & mBranchCode
            MainStr = MainStr & mCCstr
        Next
        ' The same per-node table name goes to SKCLEAR before SKCREATE runs the SELECT INTO. In
        ' SQL Server, SELECT INTO needs a target table that does not exist yet.
        SKCLEAR("SLIPDET" & Trim(Node_ID), RepTranCon)
        SKCREATE(MainStr, TranCon)
        ' The result is read back through a separate connection built from RepTranStr.
        MainStr = "Select * from SLIPDET" & Trim(Node_ID)
        Dim ResultSet As ADODB.Recordset
        Dim Adp As SqlClient.SqlDataAdapter
        Dim Ds As DataSet
        Dim I1 As Integer
        Dim J As Integer
        Dim I2 As Integer
        Dim ACon As SqlClient.SqlConnection
        ACon = New SqlClient.SqlConnection
        ACon.ConnectionString = RepTranStr
        ACon.Open()
        Adp = New SqlClient.SqlDataAdapter(MainStr, ACon)
        Ds = New DataSet
        ' Finally closes the connection even if Fill throws, and the exception still reaches the
        ' caller.
        Try
            Adp.Fill(Ds, "SKSlipDetails" & Node_ID)
        Finally
            ACon.Close()
        End Try
        With MsfReport
            ' Clearing DataSource first drops the previous binding before the new table is
            ' attached.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSlipDetails" & Node_ID)
            cStyleSmall = Nothing
            cStyleSmall = .Styles.Add("SmallFont")
            cStyleSmall.Font = Label4.Font
            cStyleSmall.ForeColor = Label4.ForeColor
            cStyleBig = Nothing
            cStyleBig = .Styles.Add("bigFont")
            cStyleBig.Font = Label1.Font
            cStyleBig.ForeColor = Label1.ForeColor
            cStyle = Nothing
            cStyle = .Styles.Add("CLeft")
            cStyle.TextAlign = TextAlignEnum.LeftCenter
            cStyleC = Nothing
            cStyleC = .Styles.Add("CCenter")
            cStyleC.TextAlign = TextAlignEnum.CenterCenter
            cStyleR = Nothing
            cStyleR = .Styles.Add("CRight")
            cStyleR.TextAlign = TextAlignEnum.RightCenter
            cStyleYellow = Nothing
            cStyleYellow = .Styles.Add("Yellow")
            cStyleYellow.BackColor = Color.LightYellow
            cStyleYellow.Font = Label2.Font
            cStyleCyan = Nothing
            cStyleCyan = .Styles.Add("Cyan")
            cStyleCyan.BackColor = Color.LightCyan
            cStyleCyan.Font = Label2.Font
            cStyleWhite = Nothing
            cStyleWhite = .Styles.Add("White")
            cStyleWhite.BackColor = Color.White
            cStyleBlue = Nothing
            cStyleBlue = .Styles.Add("Blue")
            cStyleBlue.BackColor = Color.MediumPurple
            cStyleBlue.Font = Label2.Font
            cStyleGreen = Nothing
            cStyleGreen = .Styles.Add("Green")
            cStyleGreen.BackColor = Color.LightGreen
            cStyleGreen.Font = Label2.Font
            cStyleRose = Nothing
            cStyleRose = .Styles.Add("Rose")
            cStyleRose.BackColor = Color.LightPink
            cStyleRose.Font = Label2.Font
            cStyleGrey = Nothing
            cStyleGrey = .Styles.Add("Gray")
            cStyleGrey.BackColor = Color.LightGray
            cStyleGrey.Font = Label2.Font
            cStyleOrange = Nothing
            cStyleOrange = .Styles.Add("Orange")
            cStyleOrange.BackColor = Color.Red
            cStyleOrange.Font = Label2.Font
            .Focus()
        End With
    End Sub
    Private Sub CboTaxType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Enter

    End Sub
    Private Sub CboTaxType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaxType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty category stops the save before any other check runs.
            If Trim(CboTaxType.Text) = "" Then
                MsgBox("InValid Category")
                Exit Sub
            End If
            ' The party code is the number after the backtick in CmbParty. A missing, zero or
            ' negative code is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then
                MsgBox("InValid Party")
                Exit Sub
            End If
            ' Only these company codes reach SaveDPurchase. For all others, Enter passes
            ' validation and then does nothing.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                With MsfReport
                    ' Appending an empty string turns a null GenYN into an empty string, so only
                    ' rows marked Y pass.
                    If UCase(Trim(.Item(.Row, "GenYN") & "")) <> "Y" Then
                        MsgBox("Invalid Selection")
                        Exit Sub
                    End If
                    ' The default button is No, so pressing Enter again cancels. The weight shows
                    ' three decimals, for example 12.5 appears as "12.500".
                    If MsgBox("Transfer " & Trim(.Item(.Row, "Metal") & "") & " : " & Format(Val(.Item(.Row, "Weight") & ""), "0.000") & ". Are You Generate", vbCritical + vbYesNo + vbDefaultButton2, "R.Anand") = vbNo Then
                        Exit Sub
                    End If
                End With
                SaveDPurchase()
            End If
        End If
    End Sub
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter continues the data-entry chain from party to transaction date.
            DtpTranDate.Focus()
        End If
    End Sub
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub
    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves from the transaction date to the category, where the save is triggered.
            CboTaxType.Focus()
        End If
    End Sub
End Class
