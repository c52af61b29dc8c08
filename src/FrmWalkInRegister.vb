Imports System.Data.SqlClient
Public Class FrmWalkInRegister
    ''' <summary>
    ''' StrColumn and StrInsert are built up in parallel by Save into the column list and the values
    ''' list of one INSERT, so the nth entry of each must stay paired.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    ''' <summary>
    ''' Set False at the start of FillDatas and True at its end. FillShow returns early while it is
    ''' False, so rebinding the grid does not load half-built rows into the entry controls.
    ''' </summary>
    Dim ViewShowTF As Boolean
    Dim Saved As Boolean
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim r As Integer = 0
    Dim PrintName As String
    Dim MetalCode As String
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim b As String
    Dim CAmt, CWt, CTotAmt, CTotWt As Double
    Dim DAmt, DWt, DTotAmt, DTotWt As Double
    Dim SavingsAllow As Boolean
    Dim LoanAllow As Boolean
    Dim DepositAllow As Boolean
    Dim FinanceAllow As Boolean

    ''' <summary>
    ''' Each time the form is activated it is sized to 1250 x 650 and every other open form is
    ''' minimized through VisibleSep.
    ''' </summary>
    Private Sub FrmWalkInRegister_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Calls MainForm.ViewSet when this window closes.
    ''' </summary>
    Private Sub FrmWalkInRegister_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Fills the fixed choice lists and the database-backed lists, picks the first item of each,
    ''' then clicks RadioNew so the form opens in new-entry mode with a proposed number and session
    ''' date.
    ''' </summary>
    Private Sub FrmWalkInRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 650
        With CboVisitType
            .Items.Clear()
            .Items.Add("FAMILY") : .Items.Add("INDIVIDUAL")
            .Text = .Items(0)
        End With
        ' The combos ending in V get a leading "ALL" item, unlike their entry counterparts.
        With CboVisitTypeV
            .Items.Clear()
            .Items.Add("ALL") : .Items.Add("FAMILY") : .Items.Add("INDIVIDUAL")
            .Text = .Items(0)
        End With
        With CboPurchased
            .Items.Clear()
            .Items.Add("YES") : .Items.Add("NO")
            .Text = .Items(0)
        End With
        With CboPurchasedV
            .Items.Clear()
            .Items.Add("ALL") : .Items.Add("YES") : .Items.Add("NO")
            .Text = .Items(0)
        End With
        ' The UNION adds a 'SCHEME' choice beside the metal names. Because it comes from Top 1
        ' over Metal, SCHEME appears only when Metal has at least one row. UNION also drops
        ' duplicate names, and the list comes back sorted by name.
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal union Select Top 1 'SCHEME' Name from Metal Order by Name", MainCon, "")
        CboMetalV = conset.FillComboBoxNormal(CboMetalV, "Select MetalName Name from Metal union Select Top 1 'SCHEME' Name from Metal Order by Name", MainCon, "ALL")
        ' Only the active branch tied to this node's active cash counter is listed. Later code
        ' reads the branch code from the combo text after a backtick, so the text is expected to
        ' look like "Name`Code".
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_ID) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'", MainCon, "")
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        SkTimer.Enabled = True
        RadioNew.PerformClick()
    End Sub
    ''' <summary>
    ''' Attaches the form to MainForm as an MDI child and shows MainForm, so the form always opens
    ''' inside the main window.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Minimizes every open form except those tagged "mainform" and those whose Name equals this
    ''' form's Name. A second instance of this form therefore stays open as well.
    ''' </summary>
    Private Sub VisibleSep()
        For Each Frm As Form In Application.OpenForms
            If (Not Trim(Frm.Tag) = "mainform") And (Not Trim(Frm.Name) = Me.Name) Then
                Frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to the purchased choice once a visit type is present. F1 reloads the
    ''' visit-type list with the same query Load uses.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMetal.Text) = "" Then MsgBox("Invalid Visit Type") : Exit Sub
            CboPurchased.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal union Select Top 1 'SCHEME' Name from Metal Order by Name", MainCon, "")
        End If
    End Sub
    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Checks the entry fields in on-screen order and focuses the first bad one. A number of
    ''' customers of zero, negative or non-numeric fails, because Val of text like "abc" is 0.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If RadioShow.Checked = True Then MsgBox("You have selected Show Option") : Exit Sub
        If Trim(CboMetal.Text) = "" Then MsgBox("Invalid Visit Type") : CboMetal.Focus() : Exit Sub
        If Trim(CboVisitType.Text) = "" Then MsgBox("Invalid Family / Individual") : CboVisitType.Focus() : Exit Sub
        If Val(TxtNos.Text) <= 0 Then MsgBox("Invalid No of Customers") : TxtNos.Focus() : Exit Sub
        If Trim(CboPurchased.Text) = "" Then MsgBox("Invalid Purchased") : CboPurchased.Focus() : Exit Sub
        Save()
    End Sub
    ''' <summary>
    ''' Runs one insert, or one soft delete plus re-insert, inside a transaction on TranCon. A free
    ''' BControl row acts as a lock. RefNo comes from BControl, and the entry number is the first
    ''' unused number after BillControl's BillNo. A text bill number is built from the node and the
    ''' server time. Any runtime error jumps to ErrGen, where the user can retry from L2 or roll
    ''' back.
    ''' </summary>
    Private Sub Save()
        If RadioShow.Checked = True Then MsgBox("You have selected Show Option") : Exit Sub
        Dim LoopCtr As Integer = 0
        ' A user code of zero on MainForm means nobody is logged in, so nothing is saved.
        If Val(MainForm.lblUserCode.Text) = 0 Then MsgBox("Invalid User Please Login In Estimate Menu") : Exit Sub
        Dim Ctr As Integer : Dim RefNo As Double
        Dim Dbc As String : Dim DbStr As String
        Dim RecIssNo As Long : Dim YearControl As String : Dim [DaTe] As String
        Dim BillType As String = ""
        EntMode = 1
        ' The date is cut to day precision before comparing. The entry must fall on or before the
        ' server date and inside MainForm's financial year range.
        [DaTe] = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        If CDate([DaTe]) > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : DtpBillDate.Focus() : Exit Sub
        If CDate([DaTe]) > MainForm.DtpFinancialYearToDate.Value Then MsgBox("Mis Matching Financial Year") : DtpBillDate.Focus() : Exit Sub
        If CDate([DaTe]) < MainForm.DtpFinancialYearFrDate.Value Then MsgBox("Mis Matching Financial Year") : DtpBillDate.Focus() : Exit Sub
        If RadioNew.Checked = True Then
            If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.No Then MsgBox("No Record Save", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro") : Exit Sub
        ElseIf RadioModify.Checked = True Then
            ' Modify needs a selected data row. Summary rows carry Sno 990 to 993, detail rows
            ' carry 0, so any non-zero Sno is refused.
            If Msf.Row < Msf.Rows.Fixed OrElse Val(Msf.Item(Msf.Row, "Sno") & "") <> 0 Then MsgBox("Invalid Entry") : Exit Sub
            If MsgBox("Do You Want Modify Changes", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.No Then MsgBox("No Record Changes", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro") : Exit Sub
        Else
            Exit Sub
        End If

        Dim RFId As New ADODB.Recordset
        DbStr = ""
        ' From here every runtime error jumps to ErrGen. A normal run also falls through into
        ' ErrGen, and there an empty Err.Description is treated as success.
        On Error GoTo ErrGen
        Dim Ck As SqlCommand = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' L2 is the restart point after an error. Ctr is reset to 0 so no rollback is tried until a new
' transaction exists.
L2:     Ctr = 0 : Dim NoLoop As Integer = 0
LoopHere:
        ' Polls until BControl has a row whose Lok is not 'Y'. Other saves set Lok to 'Y' while
        ' they work. After 1000 empty reads the user is asked whether to keep waiting.
        Dim Rschk As SqlDataReader = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
        If (Rschk).Read Then
            If Not IsDBNull(Rschk("RefNo")) Then RefNo = Rschk("RefNo")
            YearControl = IIf(Rschk("YearControl") & "" = "", "", Rschk("YearControl"))
            If (Rschk.IsClosed = False) Then Rschk.Close()
        Else
            If (Rschk.IsClosed = False) Then Rschk.Close()
            NoLoop = NoLoop + 1
            If NoLoop < 1000 Then
                GoTo LoopHere
            Else
                Dbc = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                ' A result of 6 is Yes, which goes back to polling. Any other answer ends the save
                ' without writing anything.
                If Dbc = 6 Then GoTo LoopHere Else MsgBox("Sorry this Record Not Save") : Exit Sub
            End If
        End If
        ' Ctr = 1 marks that MainSales exists, so ErrGen knows it may roll it back.
        Dim MainSales As SqlTransaction = TranCon.BeginTransaction()
        Ctr = 1
        ' A connection state other than 0 (Closed) is closed first so that Open on the next line
        ' does not fail on an already open connection.
        If Ck.Connection.State <> 0 Then Ck.Connection.Close()
        Ck = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        Ck.Connection.Open() : Ck.ExecuteNonQuery() : MainForm.RSS = Ck.ExecuteReader()
        ' Defaults apply when BControl has no row: RefNo 1, empty YearControl, entry number 0. If
        ' a row exists, RefNo becomes the stored value plus 1, for example 57 becomes 58.
        RecIssNo = 0 : RefNo = 1.0 : YearControl = ""
        If MainForm.RSS.Read Then
            If Not IsDBNull(MainForm.RSS("RefNo")) Then RefNo = MainForm.RSS("RefNo") + 1
            YearControl = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
        End If
        If (MainForm.RSS.IsClosed = False) Then MainForm.RSS.Close()
        ' A new command is created on every pass through Save, including retries from L2. The
        ' parameters added below therefore start empty each time and can't collide with those of
        ' an earlier attempt.
        MainForm.StrSqlT = New SqlCommand("select * from Collection where 1=2", TranCon)
        MainForm.StrSqlT.Transaction = MainSales
        ' Makes sure a BillControl row for this bill type exists. The second lookup then reads its
        ' highest BillNo into RecIssNo, which stays 0 when that value is null.
        Rschk = SKDATA("Select * from " & TRANDB & ".Dbo.BillControl Where BillType='" & "WalkIn Register" & "'", MainCon)
        If (Rschk).Read Then
        Else
            If (Rschk.IsClosed = False) Then Rschk.Close()
            MainForm.StrSqlT.CommandText = "insert into BillControl(BillType) values ('" & "WalkIn Register" & "')"
            MainForm.StrSqlT.ExecuteNonQuery()
        End If
        Rschk = SKDATA("Select * from " & TRANDB & ".Dbo.BillControl Where BillType='" & "WalkIn Register" & "'", MainCon)
        If (Rschk).Read Then
            If (Rschk.IsClosed = False) Then Rschk.Close()
            Rschk = SKDATA("Select max(BillNo) FestivalRecNo from " & TRANDB & ".Dbo.BillControl Where isnull(BillType,'')='" & "WalkIn Register" & "'", MainCon)
            If (Rschk).Read Then
                If Not IsDBNull(Rschk("FestivalRecNo")) Then RecIssNo = Rschk("FestivalRecNo")
            End If
            If (Rschk.IsClosed = False) Then Rschk.Close()
        Else
            If (Rschk.IsClosed = False) Then Rschk.Close()
            MainForm.StrSqlT.CommandText = "insert into BillControl(BillType) values ('" & "WalkIn Register" & "')"
            MainForm.StrSqlT.ExecuteNonQuery()
        End If
        Dim Dname As String : Dim bb As String : Dim I As Integer
        If RadioModify.Checked = True Then
            TxtRecIssNo.Text = Val(Msf.Item(Msf.Row, "BillNo") & "")
            RecIssNo = Val(TxtRecIssNo.Text)
            ' The modify path reuses the grid row's entry number and bill number, but it still
            ' stores the new RefNo into BControl.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo : MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.Parameters.AddWithValue("@DEYearControl", Trim(Msf.Item(Msf.Row, "YearControl") & ""))
            MainForm.StrSqlT.Parameters.AddWithValue("@DEBillNo", Trim(Msf.Item(Msf.Row, "BillNos") & ""))
            ' Modify never changes the old row. It marks that row deleted (de='Y') with the staff
            ' code, date and time, and matches it on the full key held in the grid's hidden
            ' columns. The insert below then writes the edited values as a fresh row.
            MainForm.StrSqlT.CommandText = "Update WalkInRegister set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(Msf.Item(Msf.Row, "BillNo") & "") & " and RefNo=" & Val(Msf.Item(Msf.Row, "RefNo") & "") & " and YearControl =@DEYearControl and Rdate='" & Format(Msf.Item(Msf.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Msf.Item(Msf.Row, "Branch") & "") & " and BillNo=@DEBillNo" : MainForm.StrSqlT.ExecuteNonQuery()
            Dname = Trim(Msf.Item(Msf.Row, "BillNos") & "")
        Else
            ' New entries get a bill number built from the node id plus the server clock to the
            ' millisecond, so two nodes, or two saves a millisecond apart, give different text.
            Dname = ""
            bb = ""
            Rschk = SKDATA("Select GetDate() ServerDates from Code", MainCon)
            If (Rschk).Read Then
                bb = Trim(Node_ID) & Format(Rschk("ServerDates"), "ddMMyyyyHHmmssfff")
            Else
                MsgBox("Generate Error Kindly ReTry") : MainSales.Rollback() : Exit Sub
            End If
            If (Rschk.IsClosed = False) Then Rschk.Close()
            ' Sets Lok to 'Y' inside the transaction so other saves polling at LoopHere wait. The
            ' matching reset to 'N' is in the same transaction, so a commit or a rollback clears
            ' the mark along with everything else.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo
            MainForm.StrSqlT.ExecuteNonQuery()
            TxtRecIssNo.Text = RecIssNo
' Moves past any number already used by a WalkInRegister row for this entry point. Example:
' BillControl holds 41 and 42 is taken, so 43 is tried next and, if free, kept.
L1:         TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
            Rschk = SKDATA("Select * from " & TRANDB & ".Dbo.WalkInRegister with (nolock) where RecIssNo=" & Val(TxtRecIssNo.Text) & " and EntryPoint='WalkIn Register' ", MainCon)
            If (Rschk).Read Then GoTo L1 Else Rschk.Close()
            RecIssNo = Val(TxtRecIssNo.Text)
            ' Writes the chosen number back to BillControl so the next save starts its search
            ' above it.
            MainForm.StrSqlT.CommandText = "Update Billcontrol set BillNo=" & RecIssNo & ",EntryDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',LUpDated='" & Now.ToString("dd/MMM/yyyy") & "',LUpTime='" & Now.ToString("dd/MMM/yyyy") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(BillType,'')='" & "WalkIn Register" & "'" : MainForm.StrSqlT.ExecuteNonQuery()

            ' Each digit of bb is replaced by a fixed letter, for example "1" becomes "J". "/"
            ' becomes "Z", and any other character, such as the letters of the node id, is copied
            ' unchanged.
            For I = 1 To Len(Trim(bb))
                If Trim(Mid(Trim(bb), I, 1)) = "0" Then Dname = Dname + "S"
                If Trim(Mid(Trim(bb), I, 1)) = "1" Then Dname = Dname + "J"
                If Trim(Mid(Trim(bb), I, 1)) = "2" Then Dname = Dname + "O"
                If Trim(Mid(Trim(bb), I, 1)) = "3" Then Dname = Dname + "I"
                If Trim(Mid(Trim(bb), I, 1)) = "4" Then Dname = Dname + "C"
                If Trim(Mid(Trim(bb), I, 1)) = "5" Then Dname = Dname + "E"
                If Trim(Mid(Trim(bb), I, 1)) = "6" Then Dname = Dname + "R"
                If Trim(Mid(Trim(bb), I, 1)) = "7" Then Dname = Dname + "U"
                If Trim(Mid(Trim(bb), I, 1)) = "8" Then Dname = Dname + "B"
                If Trim(Mid(Trim(bb), I, 1)) = "9" Then Dname = Dname + "Y"
                If Trim(Mid(Trim(bb), I, 1)) = "/" Then Dname = Dname + "Z"
                If Trim(Mid(Trim(bb), I, 1)) <> "0" And Trim(Mid(Trim(bb), I, 1)) <> "1" And Trim(Mid(Trim(bb), I, 1)) <> "2" And Trim(Mid(Trim(bb), I, 1)) <> "3" And Trim(Mid(Trim(bb), I, 1)) <> "4" And Trim(Mid(Trim(bb), I, 1)) <> "5" And Trim(Mid(Trim(bb), I, 1)) <> "6" And Trim(Mid(Trim(bb), I, 1)) <> "7" And Trim(Mid(Trim(bb), I, 1)) <> "8" And Trim(Mid(Trim(bb), I, 1)) <> "9" And Trim(Mid(Trim(bb), I, 1)) <> "/" Then
                    Dname = Dname + Trim(Mid(Trim(bb), I, 1))
                End If
            Next
            ' The final form is "WR", then the letters, then "-", the year control and the branch
            ' code. The code is the text after the backtick in the branch combo, for example
            ' "MAIN`3" gives 3. With no backtick, InStr is 0, Mid returns the whole text, and Val
            ' usually yields 0.
            Dname = "WR" & Dname & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If

        ' StrInsert is a String, so assigning 0 stores the text "0" and CusCode is always inserted
        ' as 0.
        StrColumn = "CusCode," : StrInsert = 0
        StrColumn += "RDate," : StrInsert += ",'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
        StrColumn += "BillDate," : StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
        StrColumn += "EntryDate," : StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
        ' EntryTime keeps the picker's hour, minute and AM/PM. RDate, BillDate and EntryDate keep
        ' only the day.
        StrColumn += "EntryTime," : StrInsert += "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy   hh:mm tt") & "',"
        StrColumn += "BillNo," : StrInsert += "@BillNo,"
        ' User-typed and text values go in as parameters. Numeric values and fixed flags are put
        ' straight into the SQL text.
        MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", Dname)
        StrColumn += "Nos," : StrInsert += "" & Val(TxtNos.Text) & ","
        StrColumn += "flag," : StrInsert += "'" & "WAIN" & "',"
        StrColumn += "RefNo," : StrInsert += "" & RefNo & ","
        StrColumn += "RecIssNo," : StrInsert += "" & RecIssNo & ","
        StrColumn += "YearControl," : StrInsert += "@YearControl,"
        MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", YearControl & "")
        StrColumn += "VisitType," : StrInsert += "@VisitType,"
        MainForm.StrSqlT.Parameters.AddWithValue("@VisitType", Trim(CboMetal.Text))
        StrColumn += "FamilyInd," : StrInsert += "@FamilyInd,"
        ' Only the first letter is stored and upper-cased: "FAMILY" becomes F, "INDIVIDUAL"
        ' becomes I, and for the purchased choice "YES" becomes Y and "NO" becomes N. FillShow and
        ' FillDatas compare against these single letters.
        MainForm.StrSqlT.Parameters.AddWithValue("@FamilyInd", UCase(Mid(Trim(CboVisitType.Text), 1, 1)))
        StrColumn += "Purchased," : StrInsert += "@Purchased,"
        MainForm.StrSqlT.Parameters.AddWithValue("@Purchased", UCase(Mid(Trim(CboPurchased.Text), 1, 1)))
        StrColumn += "Remarks," : StrInsert += "@Remarks,"
        MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Trim(CboRemarks.Text))
        StrColumn += "Node_Id," : StrInsert += "@Node_Id,"
        MainForm.StrSqlT.Parameters.AddWithValue("@Node_Id", Node_ID & "")
        StrColumn += "CashCounterCode," : StrInsert += "@CashCounterCode,"
        ' Stores the text after the backtick in the cash counter combo, the same way the branch
        ' code is taken.
        MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
        StrColumn += "Branch," : StrInsert += "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
        StrColumn += "updated," : StrInsert += "'" & Now.ToString("dd/MMM/yyyy") & "',"
        StrColumn += "upstaff," : StrInsert += "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
        StrColumn += "uptime," : StrInsert += "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
        StrColumn += "edi," : StrInsert += "'N',"
        StrColumn += "de," : StrInsert += "'N',"
        StrColumn += "ProjectCode," : StrInsert += "4,"
        StrColumn += "EntryPoint," : StrInsert += "'WALKIN REGISTER',"
        StrColumn += "RecIss" : StrInsert += "'R'"
        MainForm.StrSqlT.CommandText = "insert into WalkInRegister(" & StrColumn & ") values (" & StrInsert & ")"
        MainForm.StrSqlT.ExecuteNonQuery()

        ' Releases the BControl lock within the transaction, just before the commit in ErrGen.
        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'" : MainForm.StrSqlT.ExecuteNonQuery()

' Reached both on error and after a normal run. Yes on the error prompt rolls back and restarts
' the whole save from L2, including the lock wait. No rolls back and stops.
ErrGen:
        If Trim(Err.Description) <> "" Then
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Err.Description = "" : If Ctr = 1 Then MainSales.Rollback()
                GoTo L2
            Else
                Err.Description = "" : If Ctr = 1 Then MainSales.Rollback()
            End If
        Else
            ' Empty error text means every statement ran, so the transaction is committed and the
            ' form is reset for a new entry.
            MainSales.Commit()
            If RadioNew.Checked = True Then MsgBox("Saved. Entry No : " & RecIssNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro") Else MsgBox("Modify Success")
            cls()
            RadioNew.Focus() : RadioNew_Click(RadioNew, SKClick)
        End If

    End Sub
    ''' <summary>
    ''' Prepares new-entry mode. The shown number is only a preview, the highest BillNo plus 1, and
    ''' Save works out the real number again. The bill date is then replaced by the latest CurDate
    ''' from DateSession for project code 4, keeping the current clock time.
    ''' </summary>
    Private Sub RadioNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        DtpBillDate.Value = Format(ServerDate, "dd/MMM/yyyy") & "   " & Now.ToString("hh:mm tt")
        TxtNos.Text = ""
        CboRemarks.Text = ""
        TxtRecIssNo.Text = ""
        ' Creates the BillControl row for this bill type on first use, so the max query below has
        ' a row to read.
        Dim Rschk As SqlDataReader = SKDATA("Select * from BillControl Where BillType='" & "WALKIN REGISTER" & "'", TranCon)
        If (Rschk).Read Then
        Else
            SKCREATE("insert into BillControl(BillType) values ('" & "WALKIN REGISTER" & "')", TranCon)
        End If
        Rschk = SKDATA("Select max(BillNo) FestivalRecNo from BillControl Where isnull(BillType,'')='" & "WALKIN REGISTER" & "'", TranCon)
        If (Rschk).Read Then TxtRecIssNo.Text = Val(Rschk("FestivalRecNo") & "")
        ' With no BillNo yet, Val of the empty text is 0, so the preview shows 1.
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        Rschk = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If (Rschk).Read Then
            If Trim(Rschk("Dates") & "") <> "" Then
                DtpBillDate.Value = Format(Rschk("Dates"), "dd/MMM/yyyy") & "   " & Now.ToString("hh:mm tt")
            Else
                MsgBox("Date Session Failed")
            End If
        Else
            MsgBox("Date Session Failed")
        End If
        cls()
        DtpBillDate.Focus()
    End Sub
    Private Sub cls()
    End Sub
    ''' <summary>
    ''' Enter is swallowed so the grid keeps its row. Delete runs the delete button's logic. Ctrl+P
    ''' prints the grid with a company and branch header. F4 exports the grid to an .xls file and
    ''' opens it in Excel.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
        ElseIf e.KeyCode = Keys.Delete Then
            CmdDelete_Click(CmdDelete, SKClick)
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim So As String = ""
            Dim printDoc As System.Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument
            With printDoc.DefaultPageSettings
                .Landscape = False
                .Margins.Left = 75
                .Margins.Top = 400
                .Margins.Bottom = 300
                .Margins.Right = 100
            End With
            Dim LineCount As Integer = 0
            So = "" : Dim CpName As String = ""
            ' The branch name is the combo text before the backtick.
            CpName = Trim(Mid(Trim(CboBranch.Text), 1, InStr(Trim(CboBranch.Text), "`") - 1))
            So = So & " WALKIN REGISTER " & Format(DtpFrDate.Value, "dd/MMM/yyyy   hh:mm tt") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy   hh:mm tt")
            Dim compHead As String = ""
            ' The print header is the company name, the address lines from global values, the
            ' branch and the date range taken from the view pickers.
            compHead = " " & vbTab & COM & vbNewLine & add1 & ", " & add2 & vbNewLine & area & ", " & city & "  " & phone & vbNewLine & vbNewLine & "Branch : " & CpName & vbNewLine & So
            Dim footer As String = ""
            footer = " " & vbTab & footer & vbNewLine & "  Page {0} of {1}"
            Dim headerFont As New System.Drawing.Font("Times New Roman (Western)", 8, System.Drawing.FontStyle.Regular)
            Msf.PrintParameters.FooterFont = headerFont
            Dim headerFonts As New System.Drawing.Font("Times New Roman (Western)", 10, System.Drawing.FontStyle.Regular)
            Msf.PrintParameters.HeaderFont = headerFonts
            Msf.PrintGrid("WALKIN REGISTER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, compHead, footer)
        ElseIf e.KeyCode = Keys.F4 Then
            ' Export needs a chosen file name. Cancelling the dialog leaves FileName empty, and
            ' the method stops with a message.
            Dim obj As Object
            Dim SaveFile As New SaveFileDialog
            Dim FileName As String = ""
            With SaveFile
                .Filter = "(*.xls)|*.xls"
                If .ShowDialog = DialogResult.OK Then
                    FileName = SaveFile.FileName
                    .Dispose()
                End If
            End With
            If Trim(FileName) = "" Then MsgBox("InValid File") : Exit Sub
            Msf.SaveExcel(FileName, "WALKIN REGISTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' StartExcel returns Nothing when it cannot start Excel. The file is still written in
            ' that case; it just isn't opened.
            obj = StartExcel()
            If obj Is Nothing Then
                MsgBox("It appears that Excel is not installed on " & _
                    "this machine. This operation requires MS Excel " & _
                    "to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            obj.Workbooks.Open(FileName)
            obj.Visible = True
        End If
    End Sub
    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        FillDatas()
    End Sub
    ''' <summary>
    ''' Builds the report in two steps. First the matching non-deleted receipts are copied into a
    ''' scratch table named after this node. Then their detail rows are read with four summary rows
    ''' added, and the result is bound to the grid and formatted.
    ''' </summary>
    Private Sub FillDatas()
        ViewShowTF = False
        Dim Qry As String = ""
        ' The scratch table name ends in Node_ID, so each workstation has its own table. It is
        ' cleared first so that SELECT INTO can create it again.
        SKCLEAR("SKWalkIn" & Node_ID, RepTranCon)
        ' Sno is null here and becomes 0 in the next query. Detail rows get 0 and summary rows 990
        ' to 993; that value is how the other handlers tell data rows from totals.
        Qry = "Select Null Sno,RecIssNo BillNo," & _
        "CONVERT(VARCHAR(10), D.EntryTime, 103) + ' ' + LTrim(Right(CONVERT(Varchar(40), D.EntryTime, 100),7)) DateTimes," & _
        "FamilyInd,cast(Nos as int) Nos,VisitType,Purchased,Remarks,RDate,RecIssNo,BillNo BillNos,YearControl,Branch,CashCounterCode,Node_ID,EntryTime,RefNo" & _
        " into  " & RepTranDB & ".Dbo.SKWalkIn" & Node_ID & " from WalkInRegister D" & _
        " where " & _
        " isnull(de,'')<>'Y'" & _
        " and EntryTime between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy   hh:mm tt") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy   hh:mm tt") & "'" & _
        " and RecIss='R' " & _
        " "
        Qry += " Order by EntryTime "
        If Not SKCREATE(Qry, TranCon) Then MsgBox("Create Error Kindy ReTry") : Exit Sub
        ' Visit types are split into three columns. SCHEME goes under SCHEME, SILVER under SILVER,
        ' and any other type, such as a metal name, under JEWELLERY. Each detail row counts as 1
        ' visitor group.
        Qry = "Select Null Rno,DateTimes [TIME BAND]," & _
        "cast(FamilyInd as varchar(100)) [FAMILY/INDIVIDUAL]," & _
        "1 [TOTAL VISITORS(FM)],Nos [NO OF CUSTOMERS]," & _
        "(case when isnull(VisitType,'') in('SILVER','SCHEME') then '' else isnull(VisitType,'') end) JEWELLERY," & _
        "(case when isnull(VisitType,'')='SCHEME' then isnull(VisitType,'') else '' end) SCHEME," & _
        "cast((case when isnull(VisitType,'')='SILVER' then isnull(VisitType,'') else '' end) as varchar(100)) SILVER," & _
        "(case when isnull(Purchased,'')='Y' then 'YES' else 'NO' end) PURCHASED,REMARKS,0 Sno,BillNo,FamilyInd,Nos,VisitType,Purchased,RDate,RecIssNo,BillNos,YearControl,Branch,EntryTime,RefNo" & _
        " from SKWalkIn" & Node_ID & " "
        ' Summary row 990 counts the F rows and puts the count of SCHEME visits in the SILVER
        ' column. Example: rows F/2, I/1 and F/4 give 2.
        Qry += " union all Select Null Rno,'Total-Family(F)' [TIME BAND]," & _
        "cast(sum(Case when isnull(FamilyInd,'')='F' then 1 else 0 end) as varchar(100)) [FAMILY/INDIVIDUAL]," & _
        "Null [TOTAL VISITORS(FM)]," & _
        "Null [NO OF CUSTOMERS]," & _
        "Null JEWELLERY,'Scheme Walkins' SCHEME," & _
        "cast(sum(case when isnull(VisitType,'')='SCHEME' then 1 else 0 end) as varchar(100)) SILVER,'Sec.Name' PURCHASED,'Manager Name' REMARKS,990 Sno,Null BillNo,Null FamilyInd,Null Nos,Null VisitType,Null Purchased,Null RDate,Null RecIssNo,Null BillNos,Null YearControl,Null Branch,Null EntryTime,Null RefNo" & _
            " from SKWalkIn" & Node_ID & " "
        ' Summary row 991 counts the rows that are not F and the rows purchased as Y. For the same
        ' three rows it gives 1.
        Qry += " union all Select Null Rno,'Total-Individual(I)' [TIME BAND]," & _
        "cast(sum(Case when isnull(FamilyInd,'')<>'F' then 1 else 0 end) as varchar(100))  [FAMILY/INDIVIDUAL]," & _
        "Null [TOTAL VISITORS(FM)]," & _
        "Null [NO OF CUSTOMERS]," & _
        "Null JEWELLERY,'No of Purchasers' SCHEME," & _
        "cast(sum(Case when isnull(Purchased,'')='Y' then 1 else 0 end) as varchar(100)) SILVER,'' PURCHASED,'' REMARKS,991 Sno,Null BillNo,Null FamilyInd,Null Nos,Null VisitType,Null Purchased,Null RDate,Null RecIssNo,Null BillNos,Null YearControl,Null Branch,Null EntryTime,Null RefNo" & _
            " from SKWalkIn" & Node_ID & " "
        ' Summary row 992 counts all rows and the rows purchased as N. For the same three rows it
        ' gives 3.
        Qry += " union all Select Null Rno,'Total-Walkins(F+I)' [TIME BAND]," & _
            "cast(COUNT(*) as varchar(100)) [FAMILY/INDIVIDUAL]," & _
            "Null [TOTAL VISITORS(FM)]," & _
            "Null [NO OF CUSTOMERS]," & _
            "Null JEWELLERY,'Non Purchasers' SCHEME," & _
            "cast(sum(Case when isnull(Purchased,'')='N' then 1 else 0 end) as varchar(100)) SILVER,'Sign' PURCHASED,'Sign' REMARKS,992 Sno,Null BillNo,Null FamilyInd,Null Nos,Null VisitType,Null Purchased,Null RDate,Null RecIssNo,Null BillNos,Null YearControl,Null Branch,Null EntryTime,Null RefNo" & _
            " from SKWalkIn" & Node_ID & " "
        ' Summary row 993 sums Nos, giving 2 + 1 + 4 = 7 for the same three rows, and repeats the
        ' row count.
        Qry += " union all Select Null Rno,'Total-Visitots(FM+I)' [TIME BAND]," & _
            "cast(sum(Nos) as varchar(100)) [FAMILY/INDIVIDUAL]," & _
            "Null [TOTAL VISITORS(FM)]," & _
            "Null [NO OF CUSTOMERS]," & _
            "Null JEWELLERY,'Total' SCHEME," & _
            "cast(count(*) as varchar(100)) SILVER,'Sec.Name' PURCHASED,'Manager Name' REMARKS,993 Sno,Null BillNo,Null FamilyInd,Null Nos,Null VisitType,Null Purchased,Null RDate,Null RecIssNo,Null BillNos,Null YearControl,Null Branch,Null EntryTime,Null RefNo" & _
            " from SKWalkIn" & Node_ID & " "
        ' Sorting by Sno first puts every detail row (0) ahead of the summaries (990 to 993).
        ' Within the details, rows come in EntryTime order.
        Qry += " Order By Sno,EntryTime "
        Dim dA As New SqlDataAdapter(Qry, RepTranCon)
        Dim ds As New DataSet
        dA.Fill(ds, "SKWalkIn" & Node_ID)

        ' Reassigning DataSource to Nothing and then to the new table makes the grid drop its old
        ' columns before it rebinds.
        With Msf
            .Font = New System.Drawing.Font("BebasNeue-Bold", 11, FontStyle.Regular)
            .Rows.Fixed = 1
            .DataSource = Nothing
            .DataSource = ds.Tables("SKWalkIn" & Node_ID)
            .Refresh()
            .Cols(0).Width = 45
            .Cols(1).Width = 147
            .Cols(2).Width = 103
            .Cols(3).Width = 108
            .Cols(4).Width = 103
            .Cols(5).Width = 109
            .Cols(6).Width = 127
            .Cols(7).Width = 75
            .Cols(8).Width = 108
            .Cols(9).Width = 270
            Dim I As Integer = 0
            .Rows(0).HeightDisplay = 30
            ' Column 0 gets a running number. The range stops short of the four summary
            ' rows.
            For I = 1 To .Rows.Count - 5
                .Item(I, 0) = I
                .Rows(I).HeightDisplay = 25
            Next

            .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Cols(4).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Cols(5).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Cols(6).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Cols(7).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Cols(8).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            ' Columns from index 10 on hold the key fields, such as Sno, BillNo, YearControl,
            ' Branch and RefNo. They are hidden, but FillShow, Save and CmdDelete still read them
            ' by name.
            For I = 10 To .Cols.Count - 1
                .Cols(I).Visible = False
            Next
            ' Only the four summary rows are allowed to merge cells and are centred. Setting Free
            ' on the grid does nothing for rows that don't set AllowMerging themselves.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno") & "") = 990 Or Val(.Item(I, "Sno") & "") = 991 Or Val(.Item(I, "Sno") & "") = 992 Or Val(.Item(I, "Sno") & "") = 993 Then
                    .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                    .Rows(I).AllowMerging = True
                    .Rows(I).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    .Rows(I).HeightDisplay = 30
                End If
            Next
            .Focus()
        End With
        ViewShowTF = True

    End Sub
    ''' <summary>
    ''' Both key handlers swallow every key, so the entry number box can only be set by code.
    ''' </summary>
    Private Sub TxtRecIssNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRecIssNo.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtRecIssNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRecIssNo.KeyPress
        e.Handled = True
    End Sub
    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        FillDatas()
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
    End Sub
    Private Sub DtpBillDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBillDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboVisitType.Focus()
        End If
    End Sub
    Private Sub DtpBillDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpBillDate.ValueChanged
    End Sub
    Private Sub CboVisitType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVisitType.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Sets BackColor late-bound, so any control works. Pattern 1 gives the aqua focus colour, 2
    ''' gives transparent, and any other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboVisitType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboVisitType.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboVisitType.Text) = "" Then MsgBox("Invalid Family / Individual") : Exit Sub
            TxtNos.Focus()
        End If
    End Sub
    Private Sub CboVisitType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboVisitType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtNos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNos.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to the visit-type combo only for a positive count.
    ''' </summary>
    Private Sub TxtNos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNos.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtNos.Text) <= 0 Then MsgBox("Invalid No of Customer") : Exit Sub
            CboMetal.Focus()
        End If
    End Sub
    Private Sub TxtNos_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNos.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtNos_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNos.TextChanged
    End Sub
    Private Sub CboPurchased_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPurchased.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboPurchased_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPurchased.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboPurchased.Text) = "" Then MsgBox("Invalid Purchased") : Exit Sub
            CboRemarks.Focus()
        End If
    End Sub
    Private Sub CboPurchased_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPurchased.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboPurchased_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPurchased.SelectedIndexChanged
    End Sub
    Private Sub CboRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRemarks.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter jumps to Save. F1 reloads the remarks list from the remarks of non-deleted entries,
    ''' then sends F4 so the combo's list drops down.
    ''' </summary>
    Private Sub CboRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdSave.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboRemarks = conset.FillComboBoxNormal(CboRemarks, "Select distinct Remarks Name from WalkInRegister where isnull(de,'')<>'Y' Order by Name", MainCon, "")
            SendKeys.Send("{f4}")
        End If
    End Sub
    Private Sub CboRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRemarks.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboRemarks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRemarks.SelectedIndexChanged
    End Sub
    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged
    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        FillDatas()
    End Sub
    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged
    End Sub
    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged
    End Sub
    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    ''' <summary>
    ''' When the grid's current row changes in Modify or Show mode, copies that stored entry back
    ''' into the entry controls so it can be edited. It is skipped in New mode, while FillDatas is
    ''' rebinding, and on summary rows.
    ''' </summary>
    Private Sub FillShow()
        Dim Rschk As SqlDataReader : Dim strs As String
        If RadioNew.Checked = True Then Exit Sub
        If ViewShowTF = False Then Exit Sub
        strs = "" : cls()
        With Msf
            If Val(.Item(.Row, "Sno") & "") <> 0 Then Exit Sub
            ' The row is found by the same composite key that Save and CmdDelete use. Single
            ' quotes in the text parts are doubled so they stay inside the SQL string literals.
            strs = "Select * from WalkInRegister D" & _
        " where " & _
        " isnull(de,'')<>'Y'" & _
        " and RecIssNo=" & Val(.Item(.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "'" & _
        " and Branch=" & Val(.Item(.Row, "Branch") & "") & " and RefNo=" & Val(.Item(.Row, "RefNo") & "") & " and BillNo='" & Replace(Trim(.Item(.Row, "BillNos") & ""), "'", "''") & "' and RDate='" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy") & "' and RecIss='R'  "
            Rschk = SKDATA(strs, TranCon)
            If (Rschk).Read Then
                TxtNos.Text = Val(Rschk("Nos") & "")
                TxtRecIssNo.Text = Val(Rschk("RecIssNo") & "")
                CboRemarks.Text = Trim(Rschk("Remarks") & "")
                CboMetal.Text = Trim(Rschk("VisitType") & "")
                CboVisitType.Text = "FAMILY"
                If UCase(Trim(Rschk("FamilyInd") & "")) = "I" Then CboVisitType.Text = "INDIVIDUAL"
                CboPurchased.Text = "YES"
                If UCase(Trim(Rschk("Purchased") & "")) = "N" Then CboPurchased.Text = "NO"
                ' The date comes from EntryDate and the time of day from EntryTime.
                DtpBillDate.Value = Format(Rschk("EntryDate"), "dd/MMM/yyyy") & "   " & Format(Rschk("EntryTime"), "hh:mm tt")
                strs = "Select Null Sno,RecIssNo BillNo," & _
                     "CONVERT(VARCHAR(10), D.EntryTime, 103) + ' ' + LTrim(Right(CONVERT(Varchar(40), D.EntryTime, 100),7)) DateTimes," & _
                     "FamilyInd,Nos,VisitType,Purchased,Remarks,RDate,RecIssNo,BillNo BillNos,YearControl,Branch,CashCounterCode,Node_ID,EntryTime into  " & RepTranDB & ".Dbo.SKWalkIn" & Node_ID & " from WalkInRegister D" & _
                     " where " & _
                     " isnull(de,'')<>'Y'" & _
                     " and EntryTime between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy   hh:mm tt") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy   hh:mm tt") & "'" & _
                     " and RecIss='R' " & _
                     " "
            Else
                MsgBox("Invalid Entry")
            End If
        End With
    End Sub
    ''' <summary>
    ''' Fires on every change of grid cell, so moving through rows keeps reloading the entry
    ''' controls.
    ''' </summary>
    Private Sub Msf_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        FillShow()
    End Sub
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Deletes by marking the row with de='Y' and recording the staff code, date and time. The row
    ''' stays in the table, and every query here filters it out.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If RadioShow.Checked = True Then MsgBox("You have selected Show Option") : Exit Sub
        ' Summary rows and the header row are refused for the same Sno reason as in Modify.
        If Msf.Row < Msf.Rows.Fixed OrElse Val(Msf.Item(Msf.Row, "Sno") & "") <> 0 Then MsgBox("Invalid Entry") : Exit Sub
        If MsgBox("Are You Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.Yes Then
            If SKCREATE("Update WalkInRegister set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(Msf.Item(Msf.Row, "BillNo") & "") & " and RefNo=" & Val(Msf.Item(Msf.Row, "RefNo") & "") & " and YearControl ='" & Replace(Trim(Msf.Item(Msf.Row, "YearControl") & ""), "'", "''") & "' and Rdate='" & Format(Msf.Item(Msf.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Msf.Item(Msf.Row, "Branch") & "") & " and BillNo='" & Replace(Trim(Msf.Item(Msf.Row, "BillNos") & ""), "'", "''") & "'", TranCon) = True Then
                MsgBox("Delete Succes")
                ' Only the grid row is removed. Row numbers and summary totals stay as they were
                ' until FillDatas runs again.
                Msf.RemoveItem(Msf.Row)
            Else
                MsgBox("Error, Kindly ReTry")
            End If
        End If
    End Sub

End Class
