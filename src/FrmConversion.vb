' Windows form that turns rows of an Excel sheet into customers, savings accounts and paid
' installments. The operator first loads Sheet1 of an .xls file into the grid. They then enter an
' operator password, which is encoded key by key and checked against the operator table, to enable
' the start button. Pressing start runs the conversion, but only for a fixed set of company codes.
' The conversion waits for the BControl lock flag to clear, then writes one Customer row, one
' SavMaster row and two SavTran rows per installment for each grid row, mirroring savings rows
' into BACKDB. It does all of this inside one transaction on the main database and one on the
' transaction database, so any error rolls back both and success commits both along with the next
' reference number and customer code.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class FrmConversion
    Dim RsCus As SqlDataReader
    Dim Rs As SqlDataReader
    Dim ConversionData As Boolean
    Dim StrCuscode As Double
    '---register
    Dim SmsDatabase As String
    Dim SmsTable As String
    Dim SmsMobileNo As String
    Dim SmsInsertDate As String
    Dim SmsCuscode As String
    Dim SmsMessages As String
    Dim SmsSend As String
    Dim SmsPortNoS As String
    Dim SmsInsertTime As String
    Dim STRUPDATE As String
    Dim startodd As Boolean
    ''' <summary>
    ''' Reset to 0 when the conversion starts.
    ''' </summary>
    Dim r As Integer = 0
    Dim CurPrint As Integer
    Dim Currow As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim MobileNo As String
    Dim CustomerName As String
    Public g As Short
    Dim StrInsert As String
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    Dim CUSNO As Short
    '-----cusmaster
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim tcuscode As Double
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    ''' <summary>
    ''' Set to 0 before the connections open and to 1 once both transactions have begun.
    ''' </summary>
    Dim cond As Integer
    Private Shared R1 As Integer

#Region "Exl Task-1"
    ' Not made here: Mono's OleDb cannot make a connection or a command builder (it throws, and
    ' so does the finalizer), and nothing in this screen uses them.
    Public Con As OleDbConnection
    Public Ada1 As New OleDbDataAdapter
    Public cmd1 As OleDbCommandBuilder
    Public Dt1 As New DataTable
    Public Row As DataRow
#End Region

    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows MainForm, so the parent window is up
    ''' before this form appears.
    ''' </summary>
    Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmConversion_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    ''' <summary>
    ''' Runs on every close, whether from cmdExit or the window's close box, and puts MainForm's
    ''' picture and view back.
    ''' </summary>
    Private Sub FrmConversion_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmConversion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Dim b As String
    ''' <summary>
    ''' The password is built from key codes, not from the typed text. Keys 48 to 57 add 186 and
    ''' every other key adds 138, so KeyCode 65 becomes Chr(203). Backspace takes the last one off,
    ''' and Shift and the arrow keys add nothing. On Enter the buffer replaces the textbox text
    ''' and is cleared, so each attempt starts empty.
    ''' </summary>
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim mChar As String
        If e.KeyCode = Keys.Enter Then
            ' The text is replaced before ENT runs because ENT reads the password from
            ' TxtOper_Pass.Text, so it compares the encoded buffer, not what was typed.
            TxtOper_Pass.Text = b
            Call ENT()
            b = Nothing
            Exit Sub
        ElseIf e.KeyCode > 47 And e.KeyCode < 58 Then
            ' A digit key such as KeyCode 53 becomes 53 + 138 + 48 = 239, so Chr(239) is appended
            ' below.
            mChar = e.KeyCode + 138 + 48
        ElseIf e.KeyCode = Keys.Back Then
            ' On an empty buffer Backspace does nothing, and the key never reaches the append
            ' line.
            If Len(b) > 0 Then b = Mid(b, 1, Len(b) - 1)
            Exit Sub
        ElseIf e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            Exit Sub
        Else
            mChar = e.KeyCode + 138
        End If
        b = b & Chr(mChar)
    End Sub
    ''' <summary>
    ''' Checks the encoded password and sets the shared upstaff value, enabling cmdStart only on a
    ''' match. A later wrong attempt disables cmdStart again, even after an earlier right one.
    ''' </summary>
    Private Sub ENT()
        upstaff = ""
        ' Only operators whose AUser or OperLevel is 'Y' match, and a null flag counts as not 'Y'.
        MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass and (isnull(AUser,'')='Y' or isnull(OperLevel,'')='Y') ", MainCon)
        MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
        ' Closing first is needed because Open on a connection that is already open throws.
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSql.Connection.Open()
        MainForm.StrSql.ExecuteNonQuery()
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        If MainForm.RSS.Read = True Then
            ' A null or empty Oper_code leaves upstaff as an empty string.
            upstaff = IIf(MainForm.RSS.Item("Oper_code") & "" = "", "", MainForm.RSS.Item("Oper_code"))
            cmdStart.Enabled = True
            Me.cmdStart.Focus()
        Else
            MsgBox("Sorry Invalid Password/User ", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Anand")
            TxtOper_Pass.Text = Nothing
            TxtOper_Pass.Focus()
            cmdStart.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Converts every usable grid row into a customer, a savings account and its installment
    ''' history. All writes go through the two local connections and their transactions, and On
    ''' Error sends every failure to L0 for a rollback of both.
    ''' </summary>
    Private Sub SMJConversion()

        ' These checks and the confirmation come before any connection is opened, so cancelling or
        ' failing here writes nothing.
        If Val(Me.TxtAmount.Text) <= 0 Then MsgBox("Invalid Amount") : Exit Sub
        If Trim(TxtSchPrefix.Text) = "" Then MsgBox("Invalid SchemePrefix") : Exit Sub
        If Val(TxtSchemeCode.Text) <= 0 Then MsgBox("Invalid SchemeCode") : Exit Sub

        If MsgBox("Scheme PRefix : " + Trim(Me.TxtSchPrefix.Text) + "    Amount : " & Val(Me.TxtAmount.Text) & " Are You UpDate Conversion", MsgBoxStyle.DefaultButton1 + MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "R.Anand") = MsgBoxResult.No Then Exit Sub


        ' Both pickers are set to today at midnight. DtpDate stays as the cap for receipt dates,
        ' and DtpDate1 is reused below as scratch space for each installment date.
        DtpDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpDate1.Value = Now.ToString("dd/MMM/yyyy")
        ' The bar runs from 1 to row count + 1, and each grid row moves it to its index + 1.
        SkPrgBar.Maximum = Me.DataGrid.Rows.Count + 1
        SkPrgBar.Visible = True
        SkPrgBar.Value = 1
        SkPrgBar.Value = SkPrgBar.Value + 1
        SkPrgBar.Refresh()
        Dim CashCounterCode As String = ""
        Dim Savingscode As Double
        Dim CashCode As Double
        Dim loopQty As Double
        Dim Accountno As String
        Dim NextDate As String
        Dim VillageCode As Double
        Dim acctamount As Double

        ' A zero, blank or non-numeric SAVINGSCODE or CASHCODE aborts before On Error is set, so
        ' nothing has been opened yet.
        Savingscode = Val(conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
        If Val(Savingscode) <= 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        End If

        CashCode = Val(conset.SKPARAMCONTROL("CASHCODE", "ParamLong"))
        If Val(CashCode) <= 0 Then
            MsgBox("Please Set CASHCODE in ParamControl")
            Exit Sub
        End If
        cond = 0
        On Error GoTo L0
        ' These local connections are separate from the shared MainCon that ENT uses. Reads made
        ' through conset.SKDATA run on conset's own connections, outside the two transactions
        ' begun below.
        Dim MainCon As New SqlConnection(conset.MainStr)
        Dim TranCon As New SqlConnection(conset.TranStr)
        MainCon.Open()
        TranCon.Open()
        Dim Accyear As String

        Dim iss As Double = 1
        Dim StrSql1 As SqlCommand
        Dim RSS As SqlDataReader
        Dim RSS1 As SqlDataReader
        Dim refno As Double = 1
        accyear = ""
        RSS = conset.SKDATA("Select * from BControl", conset.TranCon)
        If RSS.Read Then
            If RSS.Item("RefNo") Is DBNull.Value Then Else refno = RSS.Item("RefNo") + 1
            accyear = IIf(RSS.Item("YearControl") & "" = "", "", RSS.Item("YearControl"))
        End If
        If RSS.IsClosed = False Then RSS.Close()
        ' StrSql1 and StrSql2 are created here and reused for every later write once they are
        ' attached to MainsTran and TranTran.
        StrSql1 = New SqlCommand("Select * from sysobjects", MainCon) ''Locking Compact Table for Yr end
        RSS = StrSql1.ExecuteReader
        If RSS.IsClosed = False Then RSS.Close()
        Dim StrSql2 As SqlCommand = New SqlCommand("select * from sysobjects", TranCon) ''Locking compact Table for yr End
        Dim RSS2 As SqlDataReader
        RSS2 = StrSql2.ExecuteReader
        If RSS2.IsClosed = False Then RSS2.Close()
        Dim io2 As Integer
        ' Re-reads BControl until a row with Lok not 'Y' comes back, asking the operator after each
        ' 1000 unusable reads whether to keep trying. RefNo is taken here as stored, replacing the +1 value from
        ' the first read. The per-row increment at 594 then makes the first account use stored
        ' RefNo + 1.
        Do
            RSS = conset.SKDATA("Select * from BControl ", conset.TranCon)
            If RSS.Read AndAlso RSS.Item("Lok") & "" <> "Y" Then
                If RSS.Item("RefNo") Is DBNull.Value Then Else refno = RSS.Item("RefNo")
                accyear = IIf(RSS.Item("YearControl") & "" = "", "", RSS.Item("YearControl"))
                If RSS.IsClosed = False Then RSS.Close()
                Exit Do
            End If
            If RSS.IsClosed = False Then RSS.Close()
            io2 = io2 + 1
            If io2 >= 1000 Then
                Dim Resp As String
                Resp = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.ANAND")
                If Resp = vbYes Then
                    io2 = 0
                Else
                    MsgBox("Sorry this Record Not Save")
                    MainCon.Close()
                    TranCon.Close()
                    Exit Sub
                End If
            End If
        Loop
        Dim SavingYear As String = ""
        Dim io As Integer = 1
        Dim Schemecode As Integer = 8
        Dim CustomerCode As Double = 0
        Dim aCreditAllow As String


        aCreditAllow = IIf(conset.MainStr = "", True, False)

        ' New customer codes start after the highest CusCode in Code, or after 0 if it is null.
        RSS = conset.SKDATA("Select max(CusCode) CusCode from Code ", conset.MainCon)
        If RSS.Read Then
            If RSS.Item("CusCode") Is DBNull.Value Then Else CustomerCode = RSS.Item("CusCode")
        End If
        If RSS.IsClosed = False Then RSS.Close()
        Dim MainsTran As SqlTransaction
        ' From here until L0, every StrSql1 write belongs to MainsTran and every StrSql2 write
        ' belongs to TranTran.
        MainsTran = MainCon.BeginTransaction
        Dim TranTran As SqlTransaction
        TranTran = TranCon.BeginTransaction
        cond = 1
        StrSql1.Transaction = MainsTran
        StrSql2.Transaction = TranTran
        'Locking Main Table for month end
        StrSql2.CommandText = "Update Bcontrol set Lok='Y'"
        StrSql2.ExecuteNonQuery()
        ' RefNo is read once more inside the transaction, after Lok is set, and this value is the
        ' base for the per-account increments.
        StrSql2.CommandText = "Select RefNo from Bcontrol"
        RSS2 = StrSql2.ExecuteReader
        If RSS2.Read Then
            If RSS2.Item("RefNo") Is DBNull.Value Then Else refno = RSS2.Item("RefNo")
        End If
        RSS2.Close()
        'ReduceKeyNo Start
        StrSql1.CommandText = "update Code set cuscode=" & Val(CustomerCode) & " "
        StrSql1.ExecuteNonQuery()
        'ReduceKeyNo End
        r = 0
        Dim TAddress1 As String = ""
        Dim Address1 As String = ""
        Dim Address2 As String = ""
        Dim area As String = ""
        Dim city As String = ""
        Dim pincode As String = ""
        Dim phone As String = ""
        Dim cell As String = ""
        Dim AddAmount As Double = 0
        Dim State As String = ""
        ' The scheme code typed on the form replaces the starting value of 8 for every account in
        ' the batch.
        schemecode = Val(TxtSchemeCode.Text)
        For i1 As Integer = 0 To DataGrid.RowCount - 1
            SkPrgBar.Value = i1 + 1
            SkPrgBar.Refresh()
            ' A row with a blank Acc# No or a blank MemberNo# is skipped and uses up no customer
            ' code or reference number.
            If Trim(DataGrid.Item("Acc# No", i1).Value & "") = "" Or UCase(Trim(DataGrid.Item("MemberNo#", i1).Value & "")) = "" Then
                Continue For
            Else
                ' TAddress1, area, pincode, phone, cell and State are only ever set to empty here,
                ' so those Customer columns are always stored blank.
                TAddress1 = ""
                Address1 = ""
                Address2 = ""
                area = ""
                city = ""
                pincode = ""
                phone = ""
                cell = ""
                State = ""
                Dim DueDate As String = ""
                NextDate = ""
                AddAmount = 0
                VillageCode = 0

                ' Each converted account takes the next reference number, and its SavMaster row
                ' and all its SavTran rows share it. For example, a stored RefNo of 40 and three
                ' usable rows give 41, 42 and 43, and 43 is written back to BControl at the end.
                refno = refno + 1
                StrColumn = "cusname,"
                ' The name is upper-cased, cut to 50 characters, and has its single quotes doubled
                ' so it fits inside the SQL literal.
                StrInsert = "'" & Replace(Trim(Mid(UCase(Trim(DataGrid.Item("Customer Name", i1).Value & "")), 1, 50)), "'", "''") & "',"
                Dim TTemp As String = ""
                TTemp = UCase(Trim(DataGrid.Item("Address", i1).Value & ""))
                ' A 230-character address puts characters 1 to 100 in add1 and 101 to 200 in add2,
                ' and the last 30 are dropped. An address of 100 characters or fewer goes wholly
                ' into add1.
                If Len(TTemp) > 100 Then
                    Address1 = Mid(Trim(TTemp), 1, 100)
                    TTemp = Mid(Trim(TTemp), 101)
                    Address2 = Mid(Trim(TTemp), 1, 100)
                Else
                    Address1 = TTemp
                End If
                city = UCase(Trim(DataGrid.Item("City", i1).Value & ""))
                StrColumn = StrColumn & "Salutation,"
                StrInsert = StrInsert & "'',"
                StrColumn = StrColumn & "sof,"
                StrInsert = StrInsert & "'',"
                StrColumn = StrColumn & "cof,"
                StrInsert = StrInsert & "'',"
                StrColumn = StrColumn & "doorno,"
                StrInsert = StrInsert & "'" & UCase(Trim(TAddress1)) & "',"
                StrColumn = StrColumn & "add1,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(Address1)), "'", "''") & "',"
                StrColumn = StrColumn & "add2,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(Address2)), "'", "''") & "',"
                StrColumn = StrColumn & "area,"
                StrInsert = StrInsert & "'" & UCase(Trim(area)) & "',"
                StrColumn = StrColumn & "city,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(city)), "'", "''") & "',"
                StrColumn = StrColumn & "State,"
                StrInsert = StrInsert & "'" & UCase(Trim(state)) & "',"
                StrColumn = StrColumn & "pincode,"
                StrInsert = StrInsert & "'" & UCase(Trim(pincode)) & "',"
                StrColumn = StrColumn & "phone,"
                StrInsert = StrInsert & "'" & UCase(Trim(phone)) & "',"
                StrColumn = StrColumn & "cell,"
                StrInsert = StrInsert & "'" & UCase(Trim(cell)) & "',"
                StrColumn = StrColumn & "category,"
                StrInsert = StrInsert & "'CUSTOMER',"
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "upstaff,"
                ' Customer rows take the logged-in user code from frmSKSUNMAIN, while the
                ' SavMaster and SavTran rows below always store upstaff 1.
                StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","

                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "sms,"
                StrInsert = StrInsert & "'Y',"
                StrColumn = StrColumn & "CreditAllow,"
                StrInsert = StrInsert & "'" & IIf(aCreditAllow = True, "Y", "N") & "',"
                StrColumn = StrColumn & "Branch,"
                ' io is 1 and never changes, so Branch is always 1 and every account number ends
                ' in "-1".
                StrInsert = StrInsert & io & ","
                StrColumn = StrColumn & "WholeSaleRate,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "Cuscode"
                ' The code moves past any CusCode already present in the main database's Customer
                ' table until it finds a free one.
                CustomerCode = CustomerCode + 1
                Do
                    RSS1 = conset.SKDATA("Select * from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode=" & CustomerCode, conset.TranCon)
                    If RSS1.Read = True Then
                        CustomerCode = CustomerCode + 1
                    Else
                        Exit Do
                    End If
                Loop
                If RSS1.IsClosed = False Then RSS1.Close()
                StrInsert = StrInsert & CustomerCode
                StrSql1.CommandText = "insert into Customer(" & StrColumn & ") values (" & StrInsert & ")"
                StrSql1.ExecuteNonQuery()

                ' The account number is the member number, the first four characters of the scheme
                ' prefix padded with dots, and "-1". For example, member A12 with prefix SG gives
                ' "A12/SG..-1", and prefix GOLDPLAN gives "A12/GOLD-1".
                Accountno = UCase(Trim(DataGrid.Item("MemberNo#", i1).Value & "")) & "/" & UCase(Mid(Trim(TxtSchPrefix.Text) & "....", 1, 4)) & "-" & io
                ' Val reads only the leading digits, so member "125" stores 125 and member "A12"
                ' stores 0 in SavNos.
                VillageCode = Val(Trim(DataGrid.Item("MemberNo#", i1).Value & ""))
                NextDate = Format(DataGrid.Item("Date of_Joining", i1).Value, "dd/MMM/yyyy")
                ' The maturity date is the joining date plus one year. A joining value that CDate
                ' cannot convert raises an error, and the whole batch is rolled back at L0.
                DueDate = Format(DateAdd(DateInterval.Year, 1, CDate(DataGrid.Item("Date of_Joining", i1).Value)), "dd/MMM/yyyy")
                acctamount = Val(DataGrid.Item("Amount", i1).Value & "")
                AddAmount = Val(Me.TxtAmount.Text)
                ' The bound is converted to Integer when the For loop below starts, using banker's
                ' rounding. For example, 6000 / 500 gives 12 installments, 2500 / 1000 = 2.5 gives
                ' 2, 3500 / 1000 = 3.5 gives 4, and 400 / 1000 gives none.
                loopQty = Val(acctamount / AddAmount)
                Do
                    ' The loop runs its body at most once. An existing SavNo shows a message and
                    ' raises an error, which jumps to L0 and rolls back every row converted so
                    ' far, not just this one.
                    RSS1 = conset.SKDATA("select * from " & TRANDB & ".dbo.SavMaster with (nolock) where SavNo='" & Replace(Trim(Accountno), "'", "''") & "'", conset.BackCon)
                    If RSS1.Read = True Then
                        RSS1.Close()
                        MsgBox("This Savings No Already Exist")
                        Err.Raise(vbObjectError + 513, , "This Savings No Already Exist")
                    Else
                        Exit Do
                    End If
                Loop
                RSS1.Close()
                StrColumn = "SavNo,"
                StrInsert = "'" & Replace(UCase(Trim(Accountno)), "'", "''") & "',"
                StrColumn = StrColumn & "JDate,"
                StrInsert = StrInsert & "'" & NextDate & "',"
                StrColumn = StrColumn & "MaturityDate,"
                StrInsert = StrInsert & "'" & DueDate & "',"
                StrColumn = StrColumn & "RestrictInterest,"
                StrInsert = StrInsert & "'Y',"
                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & Val(AddAmount) & ","
                StrColumn = StrColumn & "RestrictAmount,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "Schemecode,"
                StrInsert = StrInsert & Schemecode & ","
                StrColumn = StrColumn & "Projectcode,"
                StrInsert = StrInsert & "1,"
                StrColumn = StrColumn & "Interest,"
                StrInsert = StrInsert & "0.00,"
                StrColumn = StrColumn & "InterestAmount,"
                StrInsert = StrInsert & "0.00,"
                StrColumn = StrColumn & "Months,"
                StrInsert = StrInsert & "12,"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "1,"
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.ToString("hh : mm tt") & "',"

                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "Closed,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "FixedScheme,"
                StrInsert = StrInsert & "'Y',"
                StrColumn = StrColumn & "HouseCollection,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "CollectionType,"
                StrInsert = StrInsert & "'M',"
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & Trim(accyear) & "',"
                StrColumn = StrColumn & "WeightCash,"
                StrInsert = StrInsert & "'C',"
                StrColumn = StrColumn & "Metal,"
                StrInsert = StrInsert & "'',"
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & Val(refno) & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & Val(refno) & ","
                StrColumn = StrColumn & "SavNos,"
                StrInsert = StrInsert & Val(VillageCode) & ","
                StrColumn = StrColumn & "GroupName,"
                StrInsert = StrInsert & "'" & Replace(Trim(DataGrid.Item("Acc# No", i1).Value & ""), "'", "''") & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'CONV',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & io & ","
                StrColumn = StrColumn & "IntroducerCode,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "AgentCode,"
                StrInsert = StrInsert & "0,"
                StrColumn = StrColumn & "FromColDate,"
                StrInsert = StrInsert & "1,"
                StrColumn = StrColumn & "ToColDate,"
                StrInsert = StrInsert & "31,"

                StrColumn = StrColumn & "pictpath,"
                StrInsert = StrInsert & "'" & Val(CustomerCode) & ".jpg',"

                StrColumn = StrColumn & "Cuscode"
                StrInsert = StrInsert & Val(CustomerCode)
                ' The same column list and values go into SavMaster under TranTran and into the
                ' BACKDB copy.
                StrSql2.CommandText = "insert into SavMaster(" & StrColumn & ") values (" & StrInsert & ")"
                StrSql2.ExecuteNonQuery()
                StrSql2.CommandText = "insert into " & BACKDB & ".Dbo.SavMaster(" & StrColumn & ") values (" & StrInsert & ")"
                StrSql2.ExecuteNonQuery()
                ' The customer inserted above under MainsTran is marked as holding savings, and
                ' its picture path is set to its code.
                StrSql1.CommandText = "update Customer set Savings='Y',pictpath='" & Val(CustomerCode) & ".jpg' where cuscode=" & Val(CustomerCode)
                StrSql1.ExecuteNonQuery()

                ' Each installment writes a receipt ('R') row against the SAVINGSCODE account and
                ' an issue ('I') row against the CASHCODE account. Both rows carry the customer as
                ' TCusCode and both are mirrored into BACKDB.
                For qty As Integer = 1 To loopQty
                    StrColumn = "SavNo,"
                    StrInsert = "'" & Replace(Trim(Accountno), "'", "''") & "',"
                    StrColumn = StrColumn & "RecDate,"
                    ' The installment date is the joining date plus qty - 1 months.
                    DtpDate1.Value = Format(DateAdd(DateInterval.Month, Val(qty - 1), DataGrid.Item("Date of_Joining", i1).Value), "dd/MMM/yyyy")
                    ' A receipt date on or after today is stored as yesterday. For example, with a
                    ' joining day of the 10th and today the 15th two months later, installments 1
                    ' to 3 keep their dates and a fourth one is stored as the 14th.
                    If DtpDate1.Value >= DtpDate.Value Then
                        StrInsert = StrInsert & "'" & Format(DateAdd(DateInterval.Day, -1, DtpDate.Value), "dd/MMM/yyyy") & "',"
                    Else
                        StrInsert = StrInsert & "'" & Format(DtpDate1.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & Format(Val(AddAmount), "0.00") & ","
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "No_Ins,"
                    StrInsert = StrInsert & Val(qty) & ","
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'Conversion Data',"
                    StrColumn = StrColumn & "Schemecode,"
                    StrInsert = StrInsert & Val(Schemecode) & ","
                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & "1,"

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "GRate,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "SRate,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'CONVE',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(io) & ","
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'C',"

                    StrColumn = StrColumn & "CusCode,"
                    StrInsert = StrInsert & Val(Savingscode) & ","
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(CustomerCode) & ","

                    StrColumn = StrColumn & "RecIss,"
                    StrInsert = StrInsert & "'R',"
                    StrColumn = StrColumn & "EstNo,"
                    ' EstNo takes the numeric value of the sheet's Acc# No, and GroupName on
                    ' SavMaster keeps its text.
                    StrInsert = StrInsert & Val(Trim(DataGrid.Item("Acc# No", i1).Value & "")) & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & Val(refno) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & Val(refno) & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & Trim(accyear) & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'CONV',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "1,"

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.ToString("hh : mm tt") & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'N'"

                    StrSql2.CommandText = "insert into SavTran(" & StrColumn & ") values (" & StrInsert & ")"
                    StrSql2.ExecuteNonQuery()

                    StrSql2.CommandText = "insert into " & BACKDB & ".Dbo.SavTran(" & StrColumn & ") values (" & StrInsert & ")"
                    StrSql2.ExecuteNonQuery()


                    StrColumn = "SavNo,"
                    StrInsert = "'" & Replace(Trim(Accountno), "'", "''") & "',"
                    StrColumn = StrColumn & "RecDate,"
                    ' Unlike the receipt row, the issue row always keeps the plain
                    ' joining-date-plus-months date, even when that date is today or later.
                    StrInsert = StrInsert & "'" & Format(DateAdd(DateInterval.Month, Val(qty - 1), DataGrid.Item("Date of_Joining", i1).Value), "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & Format(Val(AddAmount), "0.00") & ","
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "No_Ins,"
                    StrInsert = StrInsert & Val(qty) & ","
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'Conversion Data',"
                    StrColumn = StrColumn & "Schemecode,"
                    StrInsert = StrInsert & Val(Schemecode) & ","
                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & "1,"

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "GRate,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "SRate,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'CONVE',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(io) & ","
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'C',"

                    StrColumn = StrColumn & "CusCode,"
                    StrInsert = StrInsert & Val(CashCode) & ","
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(CustomerCode) & ","

                    StrColumn = StrColumn & "RecIss,"
                    StrInsert = StrInsert & "'I',"
                    StrColumn = StrColumn & "EstNo,"
                    StrInsert = StrInsert & Val(Trim(DataGrid.Item("Acc# No", i1).Value & "")) & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & Val(refno) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & Val(refno) & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & Trim(accyear) & "',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'CONV',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "1,"

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.Date.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.ToString("hh : mm tt") & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de"
                    StrInsert = StrInsert & "'N'"

                    StrSql2.CommandText = "insert into SavTran(" & StrColumn & ") values (" & StrInsert & ")"
                    StrSql2.ExecuteNonQuery()

                    StrSql2.CommandText = "insert into " & BACKDB & ".Dbo.SavTran(" & StrColumn & ") values (" & StrInsert & ")"
                    StrSql2.ExecuteNonQuery()

                Next qty
            End If

        Next i1

        ' Only reached when no error occurred. It clears the lock and stores the last reference
        ' number used, and then stores the last customer code. If every row was skipped, both keep
        ' the values read at the start.
        StrSql2.CommandText = "Update Bcontrol set Lok='N',RefNo=" & refno
        StrSql2.ExecuteNonQuery()
        StrSql1.CommandText = "Update Code set CusCode=" & CustomerCode
        StrSql1.ExecuteNonQuery()
' Reached both by falling through after success and by the On Error jump. A non-empty
' Err.Description is what tells the two apart.
L0:
        If Trim(Err.Description) <> "" Then
            ' Either transaction may still be Nothing if the failure came before it began, hence
            ' the checks.
            If TranTran IsNot Nothing Then TranTran.Rollback()
            If MainsTran IsNot Nothing Then MainsTran.Rollback()
            Err.Description = ""
            If MainCon IsNot Nothing Then MainCon.Close()
            If TranCon IsNot Nothing Then TranCon.Close()
            Exit Sub
        End If
        ' TranTran commits before MainsTran, then both connections are closed.
        TranTran.Commit()
        MainsTran.Commit()
        MainCon.Close()
        TranCon.Close()
        SkPrgBar.Value = SkPrgBar.Maximum
        MsgBox("Process Finished")
        SkPrgBar.Value = SkPrgBar.Maximum
    End Sub
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        ' The conversion runs only for the listed company codes. For any other code the button
        ' does nothing and shows no message.
        If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
            Call SMJConversion()
        End If
    End Sub
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The chosen file's name is checked as given. An empty name stops here before any
        ' connection is made.
        SKOpenFileDialog.ShowDialog()
        Dim s As String = SKOpenFileDialog.FileName

        If Trim(s) = "" Then
            MsgBox("Invalid File Name")
            Exit Sub
        Else
            Dim SheetName As String
            SheetName = "Sheet1"
            ' The check compares the last four characters in any case, so .XLS and .xls pass,
            ' while .xlsx and other extensions are rejected.
            If UCase(Mid(Trim(s), Len(Trim(s)) - 3)) = ".XLS" Then
            Else
                MsgBox("Invaild File")
                Exit Sub
            End If

            ' These local R1 and SkCon hide the class fields of the same names, which this handler
            ' leaves untouched.
            Dim R1 As Integer = 0
            Dim SkCon As New OleDb.OleDbConnection
            ' The sheet is read through the Jet OLE DB provider in Excel 8.0 format, and only the
            ' sheet named Sheet1 is queried.
            SkCon = New OleDbConnection("provider=Microsoft.Jet.OLEDB.4.0;data source=" & Trim(s) & ";Extended Properties=Excel 8.0")
            Dim Skada As New OleDb.OleDbDataAdapter("select * from [" & Trim(SheetName) & "$]", SkCon)
            Dim Skds As New DataSet
            ' Fill opens the closed connection itself and closes it again afterwards.
            Skada.Fill(Skds)
            '----- Displaying Excel Sheet Content in DataGrid
            Dim Skdt As DataTable
            ' The conversion reads the grid by column name, so the sheet's header row must give
            ' Acc# No, MemberNo#, Customer Name, Address, City, Date of_Joining and Amount.
            Skdt = Skds.Tables(0)
            With Me.DataGrid
                Me.DataGrid.DataSource = Nothing
                Me.DataGrid.DataSource = Skdt
                Me.DataGrid.VirtualMode = True
            End With
            MsgBox("Kidly Check and Save")
        End If
    End Sub

    Private Sub TxtOper_Pass_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.TextChanged

    End Sub
End Class
