''' <summary>
''' Windows form that records, lists, modifies and soft-deletes entries in the NonConversation
''' table. Each entry holds a customer, mobile number, category, product, staff member, weight and
''' remarks. cmdSave_Click checks the entry fields, and Save writes them in one transaction on
''' TranCon, taking a reference number from BControl and a running number from the 'NON
''' CONVERSATION' row of BillControl; new entries also get a letter tag built from the node id and
''' the server clock. FillDatas copies matching rows into a per-node table and binds them to the
''' grid Msf, whose hidden key columns are used by FillShow, by Modify and by the Delete key. The
''' radio buttons set the mode: New prepares a fresh number, Show and Modify load the grid, and Save
''' refuses to run in Show mode.
''' </summary>
Public Class FrmNonConversation
    ''' <summary>
    ''' Column list and value list for the NonConversation insert, built step by step in Save; the
    ''' nth column name must line up with the nth value.
    ''' </summary>
    Dim StrColumn As String, StrInsert As String
    Dim HoCon As Boolean
    ''' <summary>
    ''' False while FillDatas rebuilds the grid and true once it is loaded; FillShow does nothing
    ''' while it is false.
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
    ''' <summary>
    ''' Operator code found by cmdSave_Click from the staff name; Save writes it as SalesMan.
    ''' </summary>
    Dim StaffCode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim TRANS As SqlClient.SqlTransaction, MAINS As SqlClient.SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Public g As Short

    Private CUSNO As Int16
    Dim SkCon As String
    Dim PStrInsert As String, PStrColumn As String
    Dim edno As Double, cuscode As Double, Ecuscode As Double
    Dim b As String
    Dim CAmt As Double
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double
    Dim SavingsAllow As Boolean, LoanAllow As Boolean, DepositAllow As Boolean, FinanceAllow As Boolean

    ''' <summary>
    ''' Each activation resets the size and minimizes the other open forms, so this form stays the
    ''' one in view.
    ''' </summary>
    Private Sub FrmNonConversation_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub FrmNonConversation_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub
    Private Sub FrmNonConversation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        ' The category list gets one extra literal entry, SCHEME; UNION removes duplicates and the
        ' list is sorted by name, so SCHEME appears among the metals in alphabetical order.
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal union Select Top 1 'SCHEME' Name from Metal Order by Name", MainCon, "")
        ' Only the branch that owns this node's active cash counter is offered. Save and the print
        ' header split the shown text at a backtick, with the name before it and the code after
        ' it.
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_ID) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'", MainCon, "")
        ' Preselects the first entry, so Save has a branch and counter code without the user
        ' picking one.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        SkTimer.Enabled = True

        ' Starts in New mode; PerformClick runs RadioNew_Click, which previews the next entry
        ' number and sets the bill date from the date session.
        RadioNew.PerformClick()
    End Sub
    ''' <summary>
    ''' MdiParent is set before MainForm.Show so the form opens inside the main window.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except this one and any whose trimmed Tag is "mainform".
    ''' </summary>
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to the product only when a category is filled in; F1 reloads the category
    ''' list so metals added since the form opened appear.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMetal.Text) = "" Then
                MsgBox("Invalid Category")
                Exit Sub
            Else
                CboProduct.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal union Select Top 1 'SCHEME' Name from Metal Order by Name", MainCon, "")
        End If
    End Sub
    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Checks the entry fields in screen order and stops at the first failure with the focus on
    ''' that field. It then resolves the staff name to its code before handing over to Save.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim SkDr As SqlClient.SqlDataReader
        If RadioShow.Checked = True Then
            MsgBox("You have selected Show Option")
            Exit Sub
        End If
        If Trim(CboMetal.Text) = "" Then
            MsgBox("Invalid Category")
            CboMetal.Focus()
            Exit Sub
        ElseIf Trim(CboCusName.Text) = "" Then
            MsgBox("Invalid Customer")
            CboCusName.Focus()
            Exit Sub
        ElseIf Len(Trim(TxtMobile.Text)) < 10 Then
            MsgBox("Invalid Mobile No")
            TxtMobile.Focus()
            Exit Sub
        ElseIf Trim(CboProduct.Text) = "" Then
            MsgBox("Invalid Product")
            CboProduct.Focus()
            Exit Sub
        ElseIf Trim(CboStaff.Text) = "" Then
            MsgBox("Invalid Staff")
            CboStaff.Focus()
            Exit Sub
        Else
            ' The staff name must exactly match the full name of an operator who is neither
            ' deleted nor retired; the code found goes into StaffCode for Save.
            SkDr = SKDATA("Select * from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(OperName,'')='" & Replace(Trim(CboStaff.Text), "'", "''") & "'", MainCon)
            If SkDr.Read Then
                StaffCode = Val(SkDr("Oper_Code") & "")
            Else
                MsgBox("Invalid Staff")
                CboStaff.Focus()
                Exit Sub
            End If
            ' An operator whose code is blank or zero is still refused.
            If Val(StaffCode) <= 0 Then
                MsgBox("Invalid Staff")
                CboStaff.Focus()
                Exit Sub
            End If
            ' Remarks are required here even though the Enter key on the remarks box moves on
            ' without checking them.
            If Trim(CboRemarks.Text) = "" Then
                MsgBox("Invalid Remarks")
                CboRemarks.Focus()
                Exit Sub
            End If

            Save()
        End If
    End Sub
    ''' <summary>
    ''' Writes one NonConversation row. New mode takes the next free running number and a fresh tag.
    ''' Modify reuses the selected row's number and tag, marks that row deleted and inserts the
    ''' edited copy, so every save ends in exactly one insert. All writes go through
    ''' MainForm.StrSqlT under SaveTrans, and any runtime error jumps to ERR1.
    ''' </summary>
    Private Sub Save()
        If RadioShow.Checked Then MsgBox("You have selected Show Option") : Exit Sub
        Dim I As Integer = 0
        ' A zero or blank user code on the main form blocks saving.
        If Val(MainForm.lblUserCode.Text) = 0 Then MsgBox("Invalid User Please Login In Estimate Menu") : Exit Sub
        Dim TagRecord As String = ""
        EntMode = 1
        Dim BillDate As Date
        ' Formatting to a day string and back drops the time of day, so the checks below compare
        ' whole dates; an entry dated on the server date itself passes.
        BillDate = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        If BillDate > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : DtpBillDate.Focus() : Exit Sub
        ' The date must lie within the financial year bounds held on the main form; failing on
        ' either side gives the same message.
        If BillDate > MainForm.DtpFinancialYearToDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpBillDate.Focus()
            Exit Sub
        End If
        If BillDate < MainForm.DtpFinancialYearFrDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpBillDate.Focus()
            Exit Sub
        End If
        ' Show mode reaches the final Else and leaves without a message.
        If RadioNew.Checked Then
            If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.No Then
                MsgBox("No Record Save", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro") : Exit Sub
            End If
        ElseIf RadioModify.Checked Then
            If MsgBox("Do You Want Modify Changes", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.No Then
                MsgBox("No Record Changes", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "S.Solsatro") : Exit Sub
            End If
        Else
            Exit Sub
        End If

        Dim MRs As New ADODB.Recordset
        Dim StrBillCounter As String = ""

        ' From here on any runtime error jumps to ERR1. SaveTrans may still be Nothing there if
        ' the error comes before the transaction starts; the check at ERR1 allows for that.
        On Error GoTo ERR1
        Dim MSc As SqlClient.SqlCommand
        MSc = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Retry point for ERR1 and for the busy prompt. Passing through the declarations below resets K to
' 0, because a Dim with an initializer runs each time it is reached.
L10:
        Dim Su As Integer = 0
        Dim K As Int16 = 0
        Dim SkDr As SqlClient.SqlDataReader
        Dim Ans As String
        Dim RId As Double
        Dim SaveTrans As SqlClient.SqlTransaction
        ' Waits for BControl to be free: a row without Lok='Y' ends the wait at once. Each pass
        ' that finds it locked adds one to K, and after 1000 such passes the user chooses to retry
        ' from L10 or give up without saving.
        Do
            SkDr = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If SkDr.Read Then
                If Not SkDr("RefNo") Is DBNull.Value Then RId = SkDr("RefNo")
                Dim YearC As String = IIf(SkDr("YearControl") & "" = "", "", SkDr("YearControl"))
                If Not SkDr.IsClosed Then SkDr.Close()
                Exit Do
            End If
            If Not SkDr.IsClosed Then SkDr.Close()
            K = K + 1
            If K >= 1000 Then
                Ans = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Lantalor Question?")
                If Ans = vbYes Then GoTo L10 Else MsgBox("Sorry this Record Not Save") : Exit Sub
            End If
        Loop

        ' The transaction starts only after the wait, so the waiting itself holds nothing open.
        SaveTrans = TranCon.BeginTransaction
        Su = 1
        If MSc.Connection.State Then MSc.Connection.Close()
        MSc = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
        MSc.Connection.Open()
        MSc.ExecuteNonQuery()
        MainForm.RSS = MSc.ExecuteReader

        Dim BillCounter As Long = 0
        ' The entry gets the stored RefNo plus 1, or 1 when there is no row or RefNo is null; a
        ' stored 57 gives 58. YearControl from the same row goes into both the row and the tag.
        Dim RefNo As Double = 1
        Dim YearControl As String = ""
        If MainForm.RSS.Read Then
            If Not MainForm.RSS("RefNo") Is DBNull.Value Then RefNo = MainForm.RSS("RefNo") + 1
            YearControl = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
        End If
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

        ' StrSqlT is the single command used for every write below. Binding it to SaveTrans puts
        ' all of those writes in this transaction; its starting text is replaced before each
        ' execute.
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from Collection where 1=2", TranCon)
        MainForm.StrSqlT.Transaction = SaveTrans
        Dim SkDr3 As SqlClient.SqlDataReader
        ' Makes sure a BillControl row for 'NON CONVERSATION' exists before its largest BillNo is
        ' read; the insert runs inside the transaction.
        SkDr3 = SKDATA("Select * from " & TRANDB & ".Dbo.BillControl Where BillType='NON CONVERSATION'", MainCon)
        If SkDr3.Read Then
        Else
            If SkDr3.IsClosed = False Then SkDr3.Close()
            MainForm.StrSqlT.CommandText = "insert into BillControl(BillType) values ('NON CONVERSATION')"
            MainForm.StrSqlT.ExecuteNonQuery()
        End If

        SkDr = SKDATA("Select * from " & TRANDB & ".Dbo.BillControl Where BillType='NON CONVERSATION'", MainCon)
        If SkDr.Read Then
            If SkDr.IsClosed = False Then SkDr.Close()
            ' BillCounter becomes the largest BillNo stored for this type, or stays 0 when that
            ' value is null.
            SkDr = SKDATA("Select max(BillNo) FestivalRecNo from " & TRANDB & ".Dbo.BillControl Where isnull(BillType,'')='NON CONVERSATION'", MainCon)
            If SkDr.Read Then
                If Not SkDr("FestivalRecNo") Is DBNull.Value Then BillCounter = SkDr("FestivalRecNo")
            End If
            If SkDr.IsClosed = False Then SkDr.Close()
        Else
            If SkDr.IsClosed = False Then SkDr.Close()
            MainForm.StrSqlT.CommandText = "insert into BillControl(BillType) values ('NON CONVERSATION')"
            MainForm.StrSqlT.ExecuteNonQuery()
        End If

        ' Modify keeps the selected row's running number. It raises RefNo in BControl without
        ' setting Lok, and soft-deletes the old row (de='Y' plus staff, date and time) matched on
        ' every hidden key column of the grid row. The row's tag is kept in TagRecord, so the
        ' insert below recreates the entry with the same number and tag but the new RefNo.
        If RadioModify.Checked Then
            TxtRecIssNo.Text = Val(Msf.Item(Msf.Row, "BillNo") & "")
            BillCounter = Val(TxtRecIssNo.Text)

            MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo
            MainForm.StrSqlT.ExecuteNonQuery()

            MainForm.StrSqlT.CommandText = "Update NonConversation set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(Msf.Item(Msf.Row, "BillNo") & "") & " and RefNo=" & Val(Msf.Item(Msf.Row, "RefNo") & "") & " and YearControl =@YearControl and Rdate='" & Format(Msf.Item(Msf.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Msf.Item(Msf.Row, "Branch") & "") & " and BillNo=@BillNos"
            ' YearControl and BillNos go in as parameters. Clearing the parameters before and
            ' after keeps them out of the later insert, which adds its own.
            MainForm.StrSqlT.Parameters.Clear()
            MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(Msf.Item(Msf.Row, "YearControl") & ""))
            MainForm.StrSqlT.Parameters.AddWithValue("@BillNos", Trim(Msf.Item(Msf.Row, "BillNos") & ""))
            MainForm.StrSqlT.ExecuteNonQuery()
            MainForm.StrSqlT.Parameters.Clear()
            TagRecord = Trim(Msf.Item(Msf.Row, "BillNos") & "")
        Else
            TagRecord = ""
            Dim AutoGen As String = ""
            ' New mode builds a seed from the node id plus the server clock down to the
            ' millisecond, so two seeds from the same node taken at different milliseconds differ.
            SkDr = SKDATA("Select GetDate() ServerDates from Code", MainCon)
            If SkDr.Read Then
                AutoGen = Trim(Node_ID) & Format(SkDr("ServerDates"), "ddMMyyyyHHmmssfff")
            Else
                ' Without a server time no tag can be built, so the open transaction is rolled
                ' back before leaving.
                MsgBox("Generate Error Kindly ReTry")
                SaveTrans.Rollback()
                Exit Sub
            End If
            If SkDr.IsClosed = False Then SkDr.Close()


            ' Sets Lok so other saves wait in their polling loop, and stores the new RefNo; Lok is
            ' cleared again just before ERR1.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo
            MainForm.StrSqlT.ExecuteNonQuery()
            TxtRecIssNo.Text = BillCounter
' Starting one past BillCounter, the probe skips every number already used by a NON CONVERSATION
' entry. For example, if BillControl holds 41 and entries 42 and 43 exist, the probe settles on
' 44.
L99:        'Fetching last No
            TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
            SkDr = SKDATA("Select * from " & TRANDB & ".Dbo.NonConversation with (nolock) where RecIssNo=" & Val(TxtRecIssNo.Text) & " and EntryPoint='NON CONVERSATION' ", MainCon)
            If SkDr.Read Then GoTo L99
            SkDr.Close()

            'End Fetching

            BillCounter = Val(TxtRecIssNo.Text)


            ' The chosen number is written back to BillControl with the bill date and the update
            ' date and time, so the next save and RadioNew_Click start from it.
            MainForm.StrSqlT.CommandText = "Update Billcontrol set BillNo=" & BillCounter & ",EntryDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',LUpDated='" & Now.ToString("dd/MMM/yyyy") & "',LUpTime='" & Now.ToString("dd/MMM/yyyy") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(BillType,'')='NON CONVERSATION'"
            MainForm.StrSqlT.ExecuteNonQuery()

            ' Turns the seed into letters, one per digit (0 S, 1 J, 2 O, 3 I, 4 C, 5 E, 6 R, 7 U,
            ' 8 B, 9 Y, and '/' Z). Any other character, such as a letter in the node id, is
            ' dropped; the seed "3021" gives "IOSJ".
            For I = 1 To Len(Trim(AutoGen))
                If Trim(Mid(Trim(AutoGen), I, 1)) = "0" Then TagRecord = TagRecord + "S"
                If Trim(Mid(Trim(AutoGen), I, 1)) = "1" Then TagRecord = TagRecord + "J"
                If Trim(Mid(Trim(AutoGen), I, 1)) = "2" Then TagRecord = TagRecord + "O"
                If Trim(Mid(Trim(AutoGen), I, 1)) = "3" Then TagRecord = TagRecord + "I"
                If Trim(Mid(Trim(AutoGen), I, 1)) = "4" Then TagRecord = TagRecord + "C"
                If Trim(Mid(Trim(AutoGen), I, 1)) = "5" Then TagRecord = TagRecord + "E"
                If Trim(Mid(Trim(AutoGen), I, 1)) = "6" Then TagRecord = TagRecord + "R"
                If Trim(Mid(Trim(AutoGen), I, 1)) = "7" Then TagRecord = TagRecord + "U"
                If Trim(Mid(Trim(AutoGen), I, 1)) = "8" Then TagRecord = TagRecord + "B"
                If Trim(Mid(Trim(AutoGen), I, 1)) = "9" Then TagRecord = TagRecord + "Y"
                If Trim(Mid(Trim(AutoGen), I, 1)) = "/" Then TagRecord = TagRecord + "Z"
            Next
            ' The final tag is WR, the letters, a dash, YearControl, and the branch code read as a
            ' number from the text after the backtick. For example, letters IOSJ, YearControl "K"
            ' and branch code 3 give "WRIOSJ-K3".
            TagRecord = "WR" & TagRecord & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If

        ' Column names and values are appended in pairs; a column added without its value, or the
        ' reverse, shifts every later value into the wrong column. The last pair has no trailing
        ' comma.
        StrColumn = "CusCode,"
        ' CusCode is always written as 0; assigning the number to the string gives "0".
        StrInsert = 0
        StrColumn = StrColumn & "RDate,"
        StrInsert = StrInsert & ",'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "BillDate,"
        StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "BillNo,"
        ' BillNo holds the text tag, while RecIssNo below holds the running number.
        StrInsert = StrInsert & "'" & TagRecord & "',"

        ' Free-text fields go in as parameters, so quotes in names or remarks need no escaping.
        StrColumn = StrColumn & "CusName,"
        StrInsert = StrInsert & "@CusName,"

        StrColumn = StrColumn & "MobileNo,"
        StrInsert = StrInsert & "@MobileNo,"

        StrColumn = StrColumn & "Category,"
        StrInsert = StrInsert & "@Category,"

        StrColumn = StrColumn & "Product,"
        StrInsert = StrInsert & "@Product,"

        StrColumn = StrColumn & "SalesMan,"
        StrInsert = StrInsert & Val(StaffCode) & ","

        StrColumn = StrColumn & "Weight,"
        ' Weight is stored with three decimals; blank or non-numeric text becomes 0.000 through
        ' Val.
        StrInsert = StrInsert & Format(Val(Me.TxtWeight.Text), "0.000") & ","

        StrColumn = StrColumn & "Remarks,"
        StrInsert = StrInsert & "@Remarks,"

        ' flag, ProjectCode, EntryPoint and RecIss are fixed values. The L99 probe looks for
        ' EntryPoint 'NON CONVERSATION', and the listing and reload queries keep only RecIss 'R'.
        StrColumn = StrColumn & "flag,"
        StrInsert = StrInsert & "'NONC',"

        StrColumn = StrColumn & "RefNo,"
        StrInsert = StrInsert & RefNo & ","

        StrColumn = StrColumn & "RecIssNo,"
        StrInsert = StrInsert & BillCounter & ","

        StrColumn = StrColumn & "YearControl,"
        StrInsert = StrInsert & "'" & YearControl & "',"

        StrColumn = StrColumn & "Node_Id,"
        StrInsert = StrInsert & "'" & Node_ID & "',"

        ' The cash counter and branch codes are the text after the backtick in each combo, or the
        ' whole text when there is no backtick. The branch code goes through Val; the counter code
        ' stays text.
        StrColumn = StrColumn & "CashCounterCode,"
        StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

        StrColumn = StrColumn & "Branch,"
        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

        StrColumn = StrColumn & "updated,"
        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

        StrColumn = StrColumn & "upstaff,"
        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","


        ' Time parts are not zero-padded, so 9:05:03 is stored as "9:5:3".
        StrColumn = StrColumn & "uptime,"
        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

        StrColumn = StrColumn & "edi,"
        StrInsert = StrInsert & "'N',"

        StrColumn = StrColumn & "de,"
        StrInsert = StrInsert & "'N',"


        StrColumn = StrColumn & "ProjectCode,"
        StrInsert = StrInsert & "4,"

        StrColumn = StrColumn & "EntryPoint,"
        StrInsert = StrInsert & "'NON CONVERSATION',"

        StrColumn = StrColumn & "RecIss"
        StrInsert = StrInsert & "'R'"
        ' Parameters are attached right before the insert that names them.
        MainForm.StrSqlT.Parameters.Clear()
        MainForm.StrSqlT.Parameters.AddWithValue("@CusName", UCase(Trim(CboCusName.Text)))
        MainForm.StrSqlT.Parameters.AddWithValue("@MobileNo", Trim(TxtMobile.Text))
        MainForm.StrSqlT.Parameters.AddWithValue("@Category", UCase(Trim(CboMetal.Text)))
        MainForm.StrSqlT.Parameters.AddWithValue("@Product", UCase(Trim(CboProduct.Text)))
        MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Trim(CboRemarks.Text))
        MainForm.StrSqlT.CommandText = "insert into NonConversation(" & StrColumn & ") values (" & StrInsert & ")"
        MainForm.StrSqlT.ExecuteNonQuery()
        MainForm.StrSqlT.Parameters.Clear()

        ' Releases the BControl lock on both paths; being inside the transaction, the change takes
        ' effect with the commit.
        MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
        MainForm.StrSqlT.ExecuteNonQuery()

' Both paths end here. An empty Err.Description means no error occurred, so the transaction is
' committed. Otherwise any open transaction is rolled back, and Yes restarts at L10.
ERR1:
        If Trim(Err.Description) <> "" Then
            Ans = MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo)
            If Not SaveTrans Is Nothing AndAlso Not SaveTrans.Connection Is Nothing Then SaveTrans.Rollback()
            ' Clearing Err.Description matters because ERR1 tests it; a stale message would send a
            ' later successful pass down the rollback branch.
            Err.Description = "" : If Ans = vbYes Then GoTo L10
        Else
            ' After the commit the form is cleared and RadioNew_Click runs again to show the
            ' following number, with SKClick passed as the event arguments.
            SaveTrans.Commit()
            If RadioNew.Checked Then
                MsgBox("Saved. Entry No : " & BillCounter, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
            Else
                MsgBox("Modify Success")
            End If
            cls()
            RadioNew.Focus() : RadioNew_Click(RadioNew, SKClick)
        End If


    End Sub
    ''' <summary>
    ''' Prepares New mode. It makes sure the BillControl row exists and shows the largest BillNo
    ''' plus 1 as a preview; Save may still skip ahead past used numbers. It then sets the bill date
    ''' from the latest DateSession date for project 4, keeping the current time of day.
    ''' </summary>
    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        ' The server date stays in place if DateSession yields no date; in that case only a
        ' message is shown.
        DtpBillDate.Value = Format(ServerDate, "dd/MMM/yyyy") & "   " & Now.ToString("hh:mm tt")
        TxtMobile.Text = ""
        CboRemarks.Text = ""
        TxtRecIssNo.Text = ""
        Dim SkDr2 As SqlClient.SqlDataReader
        SkDr2 = SKDATA("Select * from BillControl Where BillType='NON CONVERSATION'", TranCon)
        If SkDr2.Read Then
        Else
            SKCREATE("insert into BillControl(BillType) values ('NON CONVERSATION')", TranCon)
        End If
        SkDr2 = SKDATA("Select max(BillNo) FestivalRecNo from BillControl Where isnull(BillType,'')='NON CONVERSATION'", TranCon)
        If SkDr2.Read Then
            ' A null maximum becomes 0 through Val, so the first entry shows 1.
            TxtRecIssNo.Text = Val(SkDr2("FestivalRecNo") & "")
        End If
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1

        SkDr2 = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If SkDr2.Read Then
            If Trim(SkDr2("Dates") & "") <> "" Then
                DtpBillDate.Value = Format(SkDr2("Dates"), "dd/MMM/yyyy") & "   " & Now.ToString("hh:mm tt")
            Else
                MsgBox("Date Session Failed")
            End If
        Else
            MsgBox("Date Session Failed")
        End If

        ' cls does not touch the number or the date set above.
        cls()
        DtpBillDate.Focus()
    End Sub
    ''' <summary>
    ''' Clears only the entry fields; branch, cash counter, number, dates and weight filters stay as
    ''' they are.
    ''' </summary>
    Private Sub cls()
        Me.CboCusName.Text = ""
        Me.TxtMobile.Text = ""
        CboMetal.Text = ""
        CboProduct.Text = ""
        TxtWeight.Text = ""
        CboRemarks.Text = ""
        CboStaff.Text = ""
    End Sub
    ''' <summary>
    ''' Enter is marked handled here so the grid does not act on it.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
        ElseIf e.KeyCode = Keys.Delete Then
            ' Delete soft-deletes the selected entry with the same key match and stamps that
            ' Modify uses, in a single statement on TranCon. The grid row is removed only after
            ' SKCREATE reports success.
            If RadioShow.Checked Then MsgBox("You have selected Show Option") : Exit Sub
            If MsgBox("Are You Confirm Delete", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.Yes Then
                If SKCREATE("Update NonConversation set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(Msf.Item(Msf.Row, "BillNo") & "") & " and RefNo=" & Val(Msf.Item(Msf.Row, "RefNo") & "") & " and YearControl ='" & Replace(Trim(Msf.Item(Msf.Row, "YearControl") & ""), "'", "''") & "' and Rdate='" & Format(Msf.Item(Msf.Row, "RDate"), "dd/MMM/yyyy") & "' and Branch=" & Val(Msf.Item(Msf.Row, "Branch") & "") & " and BillNo='" & Replace(Trim(Msf.Item(Msf.Row, "BillNos") & ""), "'", "''") & "'", TranCon) = True Then
                    MsgBox("Delete Succes")
                    Msf.RemoveItem(Msf.Row)
                Else
                    MsgBox("Error, Kindly ReTry")
                    Exit Sub
                End If
            End If
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' Prints the grid fitted to the page width, with setup, print and preview dialogs.
            ' Margins are set on the grid's print document beforehand; setting pgs to Nothing only
            ' drops the local reference.
            Dim strRecord2 As String = ""
            Dim pds As Printing.PrintDocument = Msf.PrintParameters.PrintDocument
            Dim pgs As Printing.PageSettings = pds.DefaultPageSettings
            pgs.Landscape = False
            pgs.Margins.Left = 75
            pgs.Margins.Top = 400
            pgs.Margins.Bottom = 300
            pgs.Margins.Right = 100
            pgs = Nothing
            Dim Ent As Integer = 0
            Dim Strh As String = ""
            Dim SHead As String = ""
            ' The branch heading is the combo text before the backtick, or the whole text when
            ' there is none.
            SHead = Trim(Mid(Trim(CboBranch.Text), 1, If(InStr(Trim(CboBranch.Text), "`") > 0, InStr(Trim(CboBranch.Text), "`") - 1, Len(Trim(CboBranch.Text)))))
            Strh = strRecord2 & " NON CONVERSATION " & Format(DtpFrDate.Value, "dd/MMM/yyyy   hh:mm tt") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy   hh:mm tt")
            Dim TRECT As String = ""

            ' The header holds the company name, address lines, phone, branch and the From–To
            ' range; COM, add1, add2, area, city and phone are values kept outside this form.
            TRECT = " " & vbTab & COM & vbCrLf & add1 & ", " & add2 & "" & vbCrLf & area & ", " & city & "  " & phone & vbCrLf & vbCrLf & "Branch : " & SHead & vbCrLf & Strh

            Dim Trec2 As String = ""
            ' The footer carries "Page {0} of {1}" placeholders, which the grid's printing fills
            ' with the page number and page count.
            Dim footcenterstring As String = " " & vbTab & Trec2

            'footer format
            Dim footformat As String = footcenterstring & vbCrLf & "  Page {0} of {1}"

            'footer font
            Dim footfont As Font = New System.Drawing.Font("Times New Roman (Western)", 8, FontStyle.Regular)
            Msf.PrintParameters.FooterFont = footfont

            Dim headerfont As Font = New Font("Times New Roman (Western)", 10, FontStyle.Regular)

            Msf.PrintParameters.HeaderFont = headerfont
            Msf.PrintGrid("NON CONVERSATION", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, TRECT, footformat)
        ElseIf e.KeyCode = Keys.F4 Then
            ' Exports the grid, fixed header row included, to the chosen .xls file and then opens
            ' it in Excel. Cancelling the dialog leaves FName blank and stops with a message.
            Dim SD As New SaveFileDialog
            Dim FName As String = ""
            SD.Filter = "(*.xls)|*.xls"
            If SD.ShowDialog() = DialogResult.OK Then
                FName = SD.FileName
            End If
            SD.Dispose()
            If Trim(FName) = "" Then MsgBox("InValid File") : Exit Sub

            Msf.SaveExcel(FName, "NON CONVERSATION", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' The file has already been written when StartExcel runs; Nothing is taken to mean
            ' Excel is not available.
            Dim objExcel As Object = StartExcel()

            If objExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            objExcel.Workbooks.Open(FName)
            objExcel.Visible = True
        End If
    End Sub
    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        FillDatas()
    End Sub
    ''' <summary>
    ''' Builds the listing in two steps. A SELECT INTO copies not-deleted 'R' entries in the From–To
    ''' range from NonConversation into a per-node table SKNonCon plus the node id in the report
    ''' database, and a second query reads that table back for the grid. Naming the table by node
    ''' keeps one node's listing out of another's.
    ''' </summary>
    Private Sub FillDatas()
        ViewShowTF = False
        Dim TStr As String = ""


        ' SELECT INTO creates the table, so it must not exist when the statement runs; it is
        ' cleared first.
        SKCLEAR("SKNonCon" & Node_ID, RepTranCon)
        ' Hidden key columns (RDate, RecIssNo, BillNo as BillNos, YearControl, Branch, RefNo) are
        ' copied along so later grid actions can find the exact row.
        TStr = "Select Null Sno,RecIssNo BillNo,Weight,CONVERT(VARCHAR(10), D.RDate, 103) EntryDate,CusName,MobileNo,Category,Product,Remarks,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.SalesMan) StaffName,RDate,RecIssNo,BillNo BillNos,YearControl,Branch,CashCounterCode,Node_ID,RefNo into  " & RepTranDB & ".Dbo.SKNonCon" & Node_ID & " from NonConversation D where  isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R'  "
        ' A From weight with no To weight means an exact weight: From 5 with a blank To becomes 5
        ' to 5.
        If Val(TxtFrWeight.Text) <> 0 And Val(TxtToWeight.Text) = 0 Then
            TxtToWeight.Text = Val(TxtFrWeight.Text)
        End If
        If Val(TxtFrWeight.Text) > Val(TxtToWeight.Text) Then
            MsgBox("From Weight Greater Than To Weight")
            TxtFrWeight.Focus()
            Exit Sub
        Else
            ' The weight filter applies only when From is nonzero; a To value on its own is
            ' ignored.
            If Val(TxtFrWeight.Text) <> 0 Then
                TStr = TStr & " and isnull(D.Weight,0) between " & Val(TxtFrWeight.Text) & " and " & Val(TxtToWeight.Text) & " "

            End If
            ' With the filter box ticked, each nonblank entry field narrows the list by exact
            ' match; staff is matched through its operator code.
            If ChkFilter.Checked Then
                If Trim(CboCusName.Text) <> "" Then
                    TStr = TStr & " and isnull(D.CusName,'')='" & Replace(Trim(CboCusName.Text), "'", "''") & "' "
                End If
                If Trim(TxtMobile.Text) <> "" Then
                    TStr = TStr & " and isnull(D.MobileNo,'')='" & Replace(Trim(TxtMobile.Text), "'", "''") & "' "
                End If
                If Trim(CboMetal.Text) <> "" Then
                    TStr = TStr & " and isnull(D.Category,'')='" & Replace(Trim(CboMetal.Text), "'", "''") & "' "
                End If
                If Trim(CboProduct.Text) <> "" Then
                    TStr = TStr & " and isnull(D.Product,'')='" & Replace(Trim(CboProduct.Text), "'", "''") & "' "
                End If
                If Trim(CboStaff.Text) <> "" Then
                    TStr = TStr & " and isnull(D.SalesMan,0)=(Select Oper_Code from " & MAINDB & ".Dbo.Operator where isnull(OperName,'')='" & Replace(Trim(CboStaff.Text), "'", "''") & "') "

                End If
                If Trim(CboRemarks.Text) <> "" Then
                    TStr = TStr & " and isnull(D.Remarks,'')='" & Replace(Trim(CboRemarks.Text), "'", "''") & "' "
                End If
            End If

            ' ORDER BY is appended last, after all the filters.
            TStr = TStr & " Order by RDate,YearControl,RecIssNo "
            ' The INTO target is qualified with RepTranDB, so the table is created in the report
            ' database that RepTranCon reads below.
            If Not SKCREATE(TStr, TranCon) Then
                MsgBox("Create Error Kindy ReTry") : Exit Sub
            End If

            ' Reads the table back with display captions. The constant 0 Sno marks each row as a
            ' data row for FillShow, and the S.No column is filled with row numbers below.
            TStr = "Select Null [S.No],EntryDate DATE,CusName [CUSTOMER NAME],MobileNo [MOBILE NUMBER],CATEGORY,PRODUCT,WEIGHT,REMARKS,STAFFNAME,0 Sno,BillNo,RDate,RecIssNo,BillNos,YearControl,Branch,RefNo from SKNonCon" & Node_ID & " "
            TStr = TStr & " Order By Sno,RDate,YearControl,RecIssNo "
            Dim DA As New SqlClient.SqlDataAdapter(TStr, RepTranCon)
            Dim DT As New DataSet
            Dim i As Integer = 0
            Dim II As Integer, JJ As Integer
            DA.Fill(DT, "SKNonCon" & Node_ID)
            With Msf
                Dim RFont As New Font("BebasNeue-Bold", 11, FontStyle.Regular)
                .Font = RFont
                .Rows.Fixed = 1
                .DataSource = Nothing
                .DataSource = DT.Tables("SKNonCon" & Node_ID)
                .Refresh()
                ' Widths for the nine visible columns; everything from index 9 on is a key column,
                ' hidden further down.
                .Cols(0).Width = 60
                .Cols(1).Width = 85
                .Cols(2).Width = 250
                .Cols(3).Width = 135
                .Cols(4).Width = 135
                .Cols(5).Width = 150
                .Cols(6).Width = 80
                .Cols(7).Width = 175
                .Cols(8).Width = 125

                i = 0
                .Rows(0).HeightDisplay = 30
                ' Row i gets serial number i in the first column, so the third data row shows 3.
                For i = 1 To .Rows.Count - 1
                    .Item(i, 0) = i
                    .Rows(i).HeightDisplay = 25
                Next
                For II = 9 To .Cols.Count - 1
                    .Cols(II).Visible = False
                Next

                ' Rows whose Sno is 990 to 993 are shown merged, centered and taller; rows from
                ' the query above carry Sno 0.
                For i = 1 To .Rows.Count - 1
                    If Val(.Item(i, "Sno") & "") = 990 Or Val(.Item(i, "Sno") & "") = 991 Or Val(.Item(i, "Sno") & "") = 992 Or Val(.Item(i, "Sno") & "") = 993 Then
                        .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
                        .Rows(i).AllowMerging = True
                        .Rows(i).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                        .Rows(i).HeightDisplay = 30
                    End If
                Next
                .Focus()
            End With
            ViewShowTF = True
        End If
    End Sub
    ''' <summary>
    ''' Key events on the number box are swallowed, so the user cannot type into it and only code
    ''' sets it.
    ''' </summary>
    Private Sub TxtRecIssNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRecIssNo.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtRecIssNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRecIssNo.KeyPress
        e.Handled = True
    End Sub
    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        FillDatas()
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
    End Sub
    ''' <summary>
    ''' Enter moves through the entry fields in order: date, customer, mobile, category, product,
    ''' staff, weight, remarks, then the Save button.
    ''' </summary>
    Private Sub DtpBillDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBillDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCusName.Focus()
        End If
    End Sub
    Private Sub DtpBillDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpBillDate.ValueChanged
    End Sub
    Private Sub CboCusName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCusName.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Colours the control passed in: pattern 1 gives aqua while focused, 2 gives transparent,
    ''' anything else white. The property is set late-bound on Object, so it works for any control
    ''' with a BackColor but needs Option Strict off.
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
    Private Sub CboCusName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCusName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCusName.Text) = "" Then
                MsgBox("Invalid Customer")
                Exit Sub
            Else
                TxtMobile.Focus()
            End If
        End If
    End Sub
    Private Sub CboCusName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCusName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMobile_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMobile.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Only the length is checked, the same rule cmdSave_Click applies.
    ''' </summary>
    Private Sub TxtMobile_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMobile.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(Trim(TxtMobile.Text)) < 10 Then
                MsgBox("Invalid Mobile No")
                Exit Sub
            Else
                CboMetal.Focus()
            End If
        End If
    End Sub
    Private Sub TxtMobile_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMobile.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtMobile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMobile.TextChanged
    End Sub
    Private Sub CboProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboProduct.Text) = "" Then
                MsgBox("Invalid Product")
                Exit Sub
            Else
                CboStaff.Focus()
            End If
        End If
    End Sub
    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProduct.SelectedIndexChanged
    End Sub
    Private Sub CboRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRemarks.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter goes straight to the Save button without checking the remarks; cmdSave_Click does
    ''' that. F1 reloads the remarks already used on live entries and sends F4 to open the list.
    ''' </summary>
    Private Sub CboRemarks_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdSave.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboRemarks = FillComboBoxNormal(CboRemarks, "Select distinct Remarks Name from NonConversation where isnull(de,'')<>'Y' Order by Name", MainCon, "")
            SendKeys.Send("{f4}")
        End If
    End Sub
    Private Sub CboRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRemarks.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboRemarks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboRemarks.SelectedIndexChanged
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
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    ''' <summary>
    ''' Loads the selected grid row's entry back into the fields for Modify or Show. It runs only
    ''' after FillDatas has finished and never in New mode. The fields are cleared first, so
    ''' choosing a row whose Sno is not 0 leaves them blank.
    ''' </summary>
    Private Sub FillShow()
        If RadioNew.Checked Then Exit Sub
        If ViewShowTF = False Then Exit Sub

        Dim SkDr7 As SqlClient.SqlDataReader
        Dim RecJNo As String = "", RRFNo As String = ""
        cls()
        With Msf
            If Val(Msf.Item(Msf.Row, "Sno") & "") <> 0 Then Exit Sub
            ' The staff list is reloaded so the stored name is among its items.
            CboStaff = FillComboBoxNormal(CboStaff, "Select OperName Name from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' Order by Name", MainCon, "")
            ' Matches on every hidden key of the row, plus not deleted and RecIss 'R', the same
            ' keys that the Modify update uses.
            RecJNo = "Select (Select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=isnull(D.SalesMan,0)) OperName, * from NonConversation D where  isnull(de,'')<>'Y' and RecIssNo=" & Val(Msf.Item(Msf.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(Msf.Item(Msf.Row, "YearControl") & ""), "'", "''") & "' and Branch=" & Val(Msf.Item(Msf.Row, "Branch") & "") & " and RefNo=" & Val(Msf.Item(Msf.Row, "RefNo") & "") & " and BillNo='" & Replace(Trim(Msf.Item(Msf.Row, "BillNos") & ""), "'", "''") & "' and RDate='" & Format(Msf.Item(Msf.Row, "RDate"), "dd/MMM/yyyy") & "' and RecIss='R'  "
            SkDr7 = SKDATA(RecJNo, TranCon)
            If SkDr7.Read Then
                ' Only the day is taken; the time of day is dropped.
                DtpBillDate.Value = Format(SkDr7("RDate"), "dd/MMM/yyyy")
                CboCusName.Text = UCase(Trim(SkDr7("CusName") & ""))
                TxtMobile.Text = Trim(SkDr7("MobileNo") & "")
                CboMetal.Text = UCase(Trim(SkDr7("Category") & ""))
                CboProduct.Text = UCase(Trim(SkDr7("Product") & ""))
                TxtWeight.Text = Format(Val(SkDr7("Weight") & ""), "0.000")
                CboRemarks.Text = Trim(SkDr7("Remarks") & "")
                CboStaff.Text = UCase(Trim(SkDr7("OperName") & ""))
            Else
                MsgBox("Invalid Entry")
                Exit Sub
            End If
        End With
    End Sub
    ''' <summary>
    ''' Every move of the grid cursor reloads the fields.
    ''' </summary>
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        FillShow()
    End Sub
    Private Sub CboCusName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCusName.SelectedIndexChanged
    End Sub
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
    End Sub
    Private Sub CboStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter accepts either an operator's short name, which is replaced by the full name, or the
    ''' full name itself. The short name is tried first, so a short name equal to another operator's
    ''' full name resolves to the short name's owner.
    ''' </summary>
    Private Sub CboStaff_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaff.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStaff.Text) = "" Then
                MsgBox("Invalid Staff")
                Exit Sub
            End If
            Dim SkDr As SqlClient.SqlDataReader
            SkDr = SKDATA("Select * from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(Oper_ShName,'')='" & Replace(Trim(CboStaff.Text), "'", "''") & "'", MainCon)
            If SkDr.Read Then
                CboStaff.Text = Trim(SkDr("OperName") & "")
            Else
                SkDr = SKDATA("Select * from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' and isnull(OperName,'')='" & Replace(Trim(CboStaff.Text), "'", "''") & "'", MainCon)
                If SkDr.Read = False Then
                    MsgBox("Invalid Staff")
                    CboStaff.Focus()
                    Exit Sub
                End If
            End If
            TxtWeight.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list of operators who are neither deleted nor retired.
            CboStaff = FillComboBoxNormal(CboStaff, "Select OperName Name from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' Order by Name", MainCon, "")
        End If
    End Sub
    Private Sub CboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWeight.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtWeight_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboRemarks.Focus()
        End If
    End Sub
    Private Sub TxtWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWeight.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtWeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWeight.TextChanged
    End Sub
    Private Sub CboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStaff.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Enter moves through the filter fields: from date, to date, from weight, to weight, filter
    ''' box, then View.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFrWeight.Focus()
        End If
    End Sub
    Private Sub TxtFrWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWeight.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtFrWeight_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrWeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtToWeight.Focus()
        End If
    End Sub
    Private Sub TxtFrWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWeight.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtToWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWeight.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Applies the same weight-range rule as FillDatas when the user presses Enter in the To box.
    ''' </summary>
    Private Sub TxtToWeight_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToWeight.KeyDown
        If e.KeyCode = Keys.Enter Then

            If Val(TxtFrWeight.Text) <> 0 And Val(TxtToWeight.Text) = 0 Then
                TxtToWeight.Text = Val(TxtFrWeight.Text)
            End If
            If Val(TxtFrWeight.Text) > Val(TxtToWeight.Text) Then
                MsgBox("From Weight Greater Than To Weight")
                TxtFrWeight.Focus()
                Exit Sub
            End If
            ChkFilter.Focus()
        End If
    End Sub
    Private Sub TxtToWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWeight.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub ChkFilter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkFilter.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkFilter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkFilter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Leaving the filter box sets a transparent background (pattern 2) instead of white.
    ''' </summary>
    Private Sub ChkFilter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkFilter.Leave
        BackColorSk(sender, 2)
    End Sub
    Private Sub TxtFrWeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFrWeight.TextChanged
    End Sub
End Class
