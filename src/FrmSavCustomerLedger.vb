' Shows the ledger of one savings account. A user finds the account either by typing its number or
' by typing a customer name or mobile prefix, choosing from the matching list and then picking one
' of that customer's open savings numbers. ShowView does the main work: it reads the scheme and
' the savings master, copies the account's transactions into a per-node work table and binds them
' to the grid. It then fills the total, average-rate, address and photo fields. The handlers share
' form-level state such as the row counter R, tcuscode, SMSSendYN, CustEmailID and MobileNo, which
' ShowView and the customer-list handlers overwrite on each lookup.
Imports System.Data.OleDb
Imports System.ComponentModel

''' <summary>
''' Read-only ledger screen; nothing in this class writes to the savings tables except the per-node
''' work table that ShowView rebuilds on every lookup.
''' </summary>
Public Class FrmSavCustomerLedger
#Region "Savings"
    ''' <summary>
    ''' Set True at the start of each ShowView, then False when the savings master's RestrictAmount
    ''' column is "N".
    ''' </summary>
    Private RestrictAmountTF As Boolean
    ''' <summary>
    ''' Reset to "N" by ShowView, then set to the uppercased FixedScheme of the master row; "Y"
    ''' makes ShowView copy the master Amount into TxtAmount.
    ''' </summary>
    Private FixedAmount As String
    Private CellData As Boolean
    ''' <summary>
    ''' Taken from the master's JDate through a dd/MMM/yyyy string, so any time part is dropped.
    ''' </summary>
    Private JoinDate As Date
    ''' <summary>
    ''' Read from the SAVINGSCODE parameter; in the per-node transaction copy, rows whose Cuscode
    ''' equals this value are the ones counted, summed and used for the running weight.
    ''' </summary>
    Private savCode As Double
    Private SKTime As Double
    ''' <summary>
    ''' True unless the customer's sms column, trimmed and uppercased, is "N"; refreshed whenever a
    ''' customer row is loaded.
    ''' </summary>
    Private SMSSendYN As Boolean
    ''' <summary>
    ''' Trimmed Email of the last customer loaded, or empty when the column is null or blank.
    ''' </summary>
    Private CustEmailID As String
    Private ManualReceiptNo As Boolean
    '///// SMS VARIABLES ///////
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
    Dim savPath As String


    Dim agcode As Double
    Dim AgName As String
    Dim ModePay As String
    Dim HandChequeNo As String
    Dim HandChequeDate As String
    Dim startodd As Boolean
    Dim CashCode As Double
    ''' <summary>
    ''' Both R and CurPrint are Integer. R is a row counter shared by several handlers, and each
    ''' handler resets it before its own loop, so its value only means something inside that loop.
    ''' </summary>
    Dim R, CurPrint As Integer, Currow As Integer
    Dim cuspurity As Double = 0
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    ''' <summary>
    ''' Set by ShowView to the customer's trimmed cell number, or empty when there is none.
    ''' </summary>
    Dim MobileNo As String
    Dim CustomerName As String
    Dim StrInsert As String
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim StrTotWt As Double
    ''' <summary>
    ''' Reset to False at the start of each ShowView and set True only when the master's
    ''' housecollection column is "Y".
    ''' </summary>
    Dim HomePassBook As Boolean
    Public g As Short
    Private CUSNO As Short
    Private SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    ''' <summary>
    ''' Customer code from the savings master row that ShowView found; 0 means no usable row was
    ''' read yet.
    ''' </summary>
    Dim tcuscode As Double
    Dim StrPass As Boolean
    ''' <summary>
    ''' SchemeYear, SchemeWC and SchemeMetal are cleared by ShowView and then filled from the Scheme
    ''' row's YearControl, WeightCash and Metal columns when they are not null.
    ''' </summary>
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    Dim cond As Integer
    Dim Printformats As Integer
    Dim TempValue As String
    ' Not made here: this screen never uses them, and Mono's OleDb cannot make a connection or
    ' a command builder (it throws, and so does the finalizer of the half-made object).
    Public Con As OleDbConnection
    Public Ada1 As New OleDbDataAdapter
    Public cmd1 As OleDbCommandBuilder
    Public Dt1 As New DataTable
    Public Row As DataRow
    Private Shared R1 As Integer
    Dim RsCus As SqlClient.SqlDataReader

    ''' <summary>
    ''' Runs on every activation, not only the first, so the size, user labels and the minimising of
    ''' other windows are reapplied each time the user comes back to this form.
    ''' </summary>
    Private Sub FrmSavCustomerLedger_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        Me.WindowState = FormWindowState.Normal
        VisibleSep()

    End Sub
    ''' <summary>
    ''' Minimises every open form except those tagged "mainform" and those whose Name equals this
    ''' form's Name. Because the test is by name, a second instance of this same form is also left
    ''' alone.
    ''' </summary>
    Private Sub VisibleSep()
        For Each FRM As Form In Application.OpenForms
            If Not Trim(FRM.Tag) = "mainform" And Not Trim(FRM.Name) = Me.Name Then
                FRM.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' Clears the global flag marking this screen as open. When ReturnSet names one of the two
    ''' report screens, the matching main-form menu handler runs to reopen that report; any other
    ''' value just closes.
    ''' </summary>
    Private Sub FrmSavCustomerLedger_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        VFrmSavCustomerLedger = False
        If ReturnSet = "SAVABSTRUCT" Then
            MainForm.MnuAbstructReport_Click(MainForm.MnuAbstructReport, SKClick)
        ElseIf ReturnSet = "SAVCLOSEDREP" Then
            MainForm.MnuSavingsClosed_Click(MainForm.MnuSavingsClosed, SKClick)
        End If
    End Sub

    Private Sub FrmSavCustomerLedger_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        StrToolTip.SetToolTip(CboSavNo, "Press Esc --> Save")
        ' With SchemeSelect False, ShowView fills CboScheme itself from the savings master instead
        ' of trusting a scheme already chosen.
        SchemeSelect = False
        Dim strTemp As String
        With LstAdd
            .Items.Clear()
        End With
        ' The parameter text is cut to the part after its first comma; for "10,20" InStr gives 3
        ' and Mid from 4 yields "20". With no comma InStr gives 0, so Mid from 1 keeps the whole
        ' text.
        strTemp = SKPARAMCONTROL("SAVINGSTRANPASSBOOKTOPLEFT", "PARAMTEXT")
        If Trim(strTemp) <> "" Then
            strTemp = Mid(Trim(strTemp), InStr(Trim(strTemp), ",", CompareMethod.Text) + 1)
        End If
        ' PICTPATH is the folder that customer photo file names are joined to; the default picture
        ' from the program folder shows until a customer is loaded.
        PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        PhotoPicture.Load(SKCurDir & "\lantalor.jpg")

        CboSavNo.Focus()

    End Sub
#Region "Functions"
    ''' <summary>
    ''' Enter and Leave for each input call BackColorSk, so the focused box is aqua and the others
    ''' white.
    ''' </summary>
    Private Sub CboSavNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSavNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.GotFocus

    End Sub

    ''' <summary>
    ''' Enter searches for the typed savings number, starting from the current transaction database
    ''' and stepping back through earlier ones. F1 instead lists every open savings number of that
    ''' database.
    ''' </summary>
    Public Sub CboSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSavNo.KeyDown
        Dim RsTemp As SqlClient.SqlDataReader = Nothing
        Dim strdb As String
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSavNo.Text) <> "" Then
                strdb = TRANDB
                ' Each pass asks ShowView to display the number from strdb; the loop ends as soon
                ' as one database returns True.
                Do Until ShowView(strdb) = True
                    ' The next name is compcode followed by the numbers at characters 6-7 and 8-9
                    ' of the current name, each reduced by one. For example, 14 and 15 become 13
                    ' and 14. Each part keeps two digits, so 09 becomes 08.
                    strdb = compcode & Format(Val(Mid(strdb, 6, 2)) - 1, "00") & Format(Val(Mid(strdb, 8, 2)) - 1, "00")
                    ' The candidate name is checked against the server's catalogue of databases,
                    ' so the search stops with "Invalid Savings No" once the stepped-back name is
                    ' not an existing database rather than querying a missing one.
                    RsTemp = SKDATA("Select Name from Master.dbo.SysDataBases with (nolock) where Name='" & Trim(strdb) & "'", MainCon)
                    If RsTemp.Read = True Then
                        RsTemp.Close()
                    Else
                        RsTemp.Close()
                        MsgBox("Invalid Savings No")
                        Exit Sub
                    End If
                Loop
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' Only rows whose closed and de flags are not "Y" are listed; a null flag counts as
            ' open because isnull turns it into an empty string.
            RsTemp = SKDATA("select Distinct SavNo from SavMaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' order by SavNo", TranCon)
            R = 0 : CboSavNo.Items.Clear() : CboSavNo.Text = ""
            Do While RsTemp.Read
                If Not IsDBNull(RsTemp.Item("SavNo")) Then
                    CboSavNo.Items.Add(RsTemp.Item("SavNo"))
                    R = R + 1
                End If
            Loop
            ' No numbers shows a message; exactly one is put into the box so the user need not
            ' pick it; two or more leave the box empty for a choice.
            If R = 0 Then
                MsgBox("No Savings Found") : Exit Sub
            ElseIf R = 1 Then
                CboSavNo.Text = CboSavNo.Items.Item(0)
            End If
            cusflx.Visible = False
        End If
    End Sub

    Private Sub CboSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Late-bound on purpose: Str is typed Object so any control with a backcolor property can be
    ''' passed. Pattern 1 gives aqua, every other value white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub TxtName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter returns to the savings-number box; Down moves into the match list only while it is
    ''' shown.
    ''' </summary>
    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSavNo.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            If cusflx.Visible = True Then
                cusflx.Focus()
            End If
        End If
    End Sub
    Private Sub TxtName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Every change re-shows the match list at a fixed place and size. It is rebuilt only when the
    ''' trimmed text has more than one character, so with zero or one character the list stays
    ''' visible with its earlier rows.
    ''' </summary>
    Private Sub TxtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged
        With cusflx
            .Visible = True : .Left = 35 : .Top = 57 : .Width = 775 : .Height = 460

            If Len(Trim(TxtName.Text)) > 1 Then
                .Clear()
                ' Column 0 holds Rno at width 1 and the last column holds Cuscode at width 0, so
                ' neither shows; the selection handlers read the customer code back from sub-item
                ' 6.
                .Columns.Add("CusNo", 1, HorizontalAlignment.Center)
                .Columns.Add("     Customer Name", 150, HorizontalAlignment.Left)
                .Columns.Add("Mobile/Phone", 150, HorizontalAlignment.Left)
                .Columns.Add("     Address", 145, HorizontalAlignment.Left)
                .Columns.Add("  Area", 145, HorizontalAlignment.Left)
                .Columns.Add("     City", 145, HorizontalAlignment.Left)
                .Columns.Add("Cuscode", 0, HorizontalAlignment.Left)

                ' Matches customers not marked deleted whose name or cell begins with the typed
                ' text, and only those with at least one open, not-deleted savings master row in
                ' the current transaction database. The typed text goes in as a parameter, while
                ' the database name is joined into the SQL.
                MainForm.StrSql = New SqlClient.SqlCommand("select distinct rno,cusname,doorno,add1,area,city,cuscode,Phone,Cell from customer where isnull(de,'')<>'Y' and (cusname like @FindText + '%' or Cell like @FindText + '%') and cuscode in(select distinct cuscode from " & TRANDB & ".Dbo.SavMaster where isnull(De,'')<>'Y' and isnull(Closed,'')<>'Y') order by cusname", MainCon)
                MainForm.StrSql.Parameters.AddWithValue("@FindText", Trim(TxtName.Text))
                ' The command runs on MainForm's shared connection, so it is closed first if left
                ' open elsewhere and then reopened for this query.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0

                Do While MainForm.RSS.Read
                    .Items.Add(IIf(MainForm.RSS.Item("Rno") & "" = "", "", MainForm.RSS.Item("Rno")))
                    ' SubItems.Add(n) creates a sub-item whose text is the number n, and the .Text
                    ' assignment then replaces it; the number is only a placeholder, not an index.
                    .Items.Item(R).SubItems.Add(0).Text = IIf(MainForm.RSS.Item("CusName") & "" = "", "", MainForm.RSS.Item("CusName"))
                    ' Cell and phone are joined with ", ": cell 98 and phone 44 give "98, 44",
                    ' while a blank cell with phone 44 gives ", 44".
                    .Items.Item(R).SubItems.Add(1).Text = IIf(MainForm.RSS.Item("Cell") & "" = "", "", MainForm.RSS.Item("Cell") & "") & IIf(MainForm.RSS.Item("Phone") & "" = "", "", ", " & MainForm.RSS.Item("Phone"))
                    .Items.Item(R).SubItems.Add(2).Text = IIf(MainForm.RSS.Item("DoorNo") & "" = "", "", MainForm.RSS.Item("DoorNo") & ", ") & IIf(MainForm.RSS.Item("Add1") & "" = "", "", MainForm.RSS.Item("Add1"))
                    .Items.Item(R).SubItems.Add(3).Text = IIf(MainForm.RSS.Item("Area") & "" = "", "", MainForm.RSS.Item("Area"))
                    .Items.Item(R).SubItems.Add(4).Text = IIf(MainForm.RSS.Item("City") & "" = "", "", MainForm.RSS.Item("City"))
                    .Items.Item(R).SubItems.Add(5).Text = IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode"))
                    R = R + 1
                Loop
            End If
        End With
    End Sub
    ''' <summary>
    ''' Fires for both selecting and deselecting a row, so the address and photo follow whichever
    ''' row the event reports. A row is used only when its name is not blank and its hidden customer
    ''' code is above 0; otherwise the default photo is shown.
    ''' </summary>
    Private Sub cusflx_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles cusflx.ItemSelectionChanged
        Dim RsTemp As SqlClient.SqlDataReader = Nothing
        Dim strtemp As String = ""
        Dim PhotoFile As String
        RsTemp = Nothing
        If Trim(cusflx.Items(e.ItemIndex).SubItems(1).Text) <> "" And Val(cusflx.Items(e.ItemIndex).SubItems(6).Text) > 0 Then
            With LstAdd
                .Items.Clear() : .Clear() : PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                RsTemp = SKDATA("select * from Customer where cuscode=" & Val(cusflx.Items(e.ItemIndex).SubItems(6).Text), MainCon)
                R = 0
                Do While RsTemp.Read()
                    ' Clearing inside the loop means that, if several rows share the code, only
                    ' the last one's details remain.
                    .Clear()
                    .Columns.Add(IIf(RsTemp.Item("cusname") & "" = "", "", RsTemp.Item("cusname")), 500, HorizontalAlignment.Left)
                    strtemp = ""
                    strtemp = IIf(RsTemp.Item("sof") & "" = "", "", RsTemp.Item("sof"))
                    If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                    strtemp = ""
                    strtemp = IIf(RsTemp.Item("cof") & "" = "", "", RsTemp.Item("cof"))
                    If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                    strtemp = ""
                    strtemp = IIf(RsTemp.Item("doorno") & "" = "", "", RsTemp.Item("doorno"))
                    If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                    strtemp = ""
                    strtemp = IIf(RsTemp.Item("add1") & "" = "", "", RsTemp.Item("add1"))
                    If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                    strtemp = ""
                    strtemp = IIf(RsTemp.Item("add2") & "" = "", "", RsTemp.Item("add2"))
                    If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                    strtemp = ""
                    strtemp = IIf(RsTemp.Item("add3") & "" = "", "", RsTemp.Item("add3"))
                    If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                    strtemp = ""
                    strtemp = IIf(RsTemp.Item("area") & "" = "", "", RsTemp.Item("area"))
                    If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                    strtemp = ""
                    ' City and pincode share one line, separated by three spaces; with no city the
                    ' line is just the pincode.
                    strtemp = IIf(RsTemp.Item("city") & "" = "", "", RsTemp.Item("city") & "   ") & IIf(RsTemp.Item("pincode") & "" = "", "", RsTemp.Item("pincode"))
                    If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                    strtemp = ""
                    strtemp = IIf(RsTemp.Item("phone") & "" = "", "", RsTemp.Item("phone"))
                    If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                    SMSSendYN = True : strtemp = "" : strtemp = IIf(RsTemp.Item("sms") & "" = "", "", RsTemp.Item("sms"))
                    If UCase(Trim(strtemp)) = "N" Then SMSSendYN = False
                    strtemp = ""
                    strtemp = IIf(RsTemp.Item("cell") & "" = "", "", RsTemp.Item("cell"))
                    If Not Trim(strtemp) = "" Then
                        .Items.Add(Trim(strtemp))
                    End If
                    CustEmailID = "" : strtemp = ""
                    strtemp = IIf(RsTemp.Item("Email") & "" = "", "", RsTemp.Item("Email"))
                    If Not Trim(strtemp) = "" Then CustEmailID = Trim(strtemp)
                    PhotoFile = ""
                    If RsTemp.Item("pictpath") IsNot DBNull.Value Then
                        PhotoFile = RsTemp.Item("pictpath")
                        ' The photo is loaded only when Dir finds the file in the picture folder;
                        ' a missing file or a null pictpath falls back to the default picture.
                        If Dir(PICTPATH & "\" & PhotoFile, FileAttribute.Normal) <> "" Then
                            PhotoPicture.Load(PICTPATH & "/" & PhotoFile)
                        Else : PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                        End If
                    Else : PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                    End If
                    R = R + 1
                Loop
                ' R stays 0 when no customer row has that code, which is the only case reported.
                If R = 0 Then MsgBox("Party Name Invalid")
            End With
        Else : PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
        End If

    End Sub

    ''' <summary>
    ''' Enter on a valid row shows the customer's details, like a selection change, and then lists
    ''' that customer's open savings numbers. Escape hides the list and returns to the name box.
    ''' </summary>
    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        Dim RsTemp As SqlClient.SqlDataReader = Nothing
        Dim strtemp As String = ""
        Dim PhotoFile As String
        RsTemp = Nothing
        If e.KeyCode = Keys.Enter Then
            If cusflx.SelectedItems.Count > 0 AndAlso (Trim(cusflx.SelectedItems(0).SubItems(1).Text) <> "" And Val(cusflx.SelectedItems(0).SubItems(6).Text) > 0) Then
                With LstAdd
                    .Items.Clear() : .Clear() : PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                    RsTemp = SKDATA("select * from Customer where cuscode=" & Val(cusflx.SelectedItems(0).SubItems(6).Text), MainCon)
                    R = 0
                    Do While RsTemp.Read()
                        .Clear()
                        .Columns.Add(IIf(RsTemp.Item("cusname") & "" = "", "", RsTemp.Item("cusname")), 500, HorizontalAlignment.Left)
                        strtemp = ""
                        strtemp = IIf(RsTemp.Item("sof") & "" = "", "", RsTemp.Item("sof"))
                        If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                        strtemp = ""
                        strtemp = IIf(RsTemp.Item("cof") & "" = "", "", RsTemp.Item("cof"))
                        If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                        strtemp = ""
                        strtemp = IIf(RsTemp.Item("doorno") & "" = "", "", RsTemp.Item("doorno"))
                        If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                        strtemp = ""
                        strtemp = IIf(RsTemp.Item("add1") & "" = "", "", RsTemp.Item("add1"))
                        If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                        strtemp = ""
                        strtemp = IIf(RsTemp.Item("add2") & "" = "", "", RsTemp.Item("add2"))
                        If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                        strtemp = ""
                        strtemp = IIf(RsTemp.Item("add3") & "" = "", "", RsTemp.Item("add3"))
                        If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                        strtemp = ""
                        strtemp = IIf(RsTemp.Item("area") & "" = "", "", RsTemp.Item("area"))
                        If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                        strtemp = ""
                        strtemp = IIf(RsTemp.Item("city") & "" = "", "", RsTemp.Item("city") & "   ") & IIf(RsTemp.Item("pincode") & "" = "", "", RsTemp.Item("pincode"))
                        If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                        strtemp = ""
                        strtemp = IIf(RsTemp.Item("phone") & "" = "", "", RsTemp.Item("phone"))
                        If Not Trim(strtemp) = "" Then .Items.Add(Trim(strtemp))
                        SMSSendYN = True : strtemp = "" : strtemp = IIf(RsTemp.Item("sms") & "" = "", "", RsTemp.Item("sms"))
                        If UCase(Trim(strtemp)) = "N" Then SMSSendYN = False
                        strtemp = ""
                        strtemp = IIf(RsTemp.Item("cell") & "" = "", "", RsTemp.Item("cell"))
                        If Not Trim(strtemp) = "" Then
                            .Items.Add(Trim(strtemp))
                        End If
                        CustEmailID = "" : strtemp = ""
                        strtemp = IIf(RsTemp.Item("Email") & "" = "", "", RsTemp.Item("Email"))
                        If Not Trim(strtemp) = "" Then CustEmailID = Trim(strtemp)
                        PhotoFile = ""
                        If RsTemp.Item("pictpath") IsNot DBNull.Value Then
                            PhotoFile = RsTemp.Item("pictpath")
                            If Dir(PICTPATH & "\" & PhotoFile, FileAttribute.Normal) <> "" Then
                                PhotoPicture.Load(PICTPATH & "/" & PhotoFile)
                            Else : PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                            End If
                        Else : PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                        End If
                        R = R + 1
                    Loop
                    If R = 0 Then
                        MsgBox("Party Name Invalid")
                    Else
                        ' Same open/not-deleted filter as the F1 list, narrowed to the chosen
                        ' customer's code.
                        RsTemp = SKDATA("select Distinct SavNo from SavMaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' and CusCode=" & Val(cusflx.SelectedItems(0).SubItems(6).Text) & " order by SavNo", TranCon)
                        R = 0 : CboSavNo.Items.Clear() : CboSavNo.Text = ""
                        Do While RsTemp.Read
                            If Not IsDBNull(RsTemp.Item("SavNo")) Then
                                CboSavNo.Items.Add(RsTemp.Item("SavNo"))
                                R = R + 1
                            End If
                        Loop
                        ' With no savings the handler exits here, so the match list stays visible
                        ' and focus does not move.
                        If R = 0 Then
                            MsgBox("No Savings Found") : Exit Sub
                        ElseIf R = 1 Then
                            CboSavNo.Text = CboSavNo.Items.Item(0)
                        End If
                        cusflx.Visible = False
                        CboSavNo.Focus()
                    End If
                End With
            Else : PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            cusflx.Visible = False : TxtName.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Loads everything for the savings number in CboSavNo from the given transaction database. It
    ''' returns True only when it reaches its end. It returns False for a blank number, a missing
    ''' parameter, no master row, more than one master row or a zero customer code, and every case
    ''' but a blank number or no master row shows a message.
    ''' </summary>
    Private Function ShowView(ByVal DataBaseName As String) As Boolean
        Dim RsCon As SqlClient.SqlDataReader
        Dim strPhotoFileName As String
        Dim bonuscode As Double
        Dim diffcode As Double
        Dim i As Integer
        ShowView = False : RsCon = Nothing : strPhotoFileName = "" : Dim STRACC As String = "" : HomePassBook = False
        If Not Trim(CboSavNo.Text) = "" Then
            STRACC = "" : STRACC = SKPARAMCONTROL("SAVINGSBONUSCODE", "ParamLong")
            ' Val of a blank or non-numeric parameter is 0, which is reported and ends the
            ' function. Otherwise the number is kept as the bonus code.
            If Val(STRACC) = 0 Then MsgBox("Please Set SAVINGSBONUSCODE in ParamControl") : Exit Function Else bonuscode = Val(STRACC)
            STRACC = "" : STRACC = SKPARAMCONTROL("SAVINGSDIFFCODE", "ParamLong")
            If Val(STRACC) = 0 Then MsgBox("Please Set SAVINGSDIFFCODE in ParamControl") : Exit Function Else diffcode = Val(STRACC)
            STRACC = "" : STRACC = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
            If Val(STRACC) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Function Else savCode = Val(STRACC)
            RestrictAmountTF = True
            i = 0 : tcuscode = 0
            If SchemeSelect = False Then
                ' The scheme box gets the scheme whose code is on the savings master row for this
                ' number. Single quotes in the number are doubled so the text stays a valid SQL
                ' literal.
                CboScheme = FillComboBox(CboScheme, "SELECT SCHEMENAME NAME,SCHEMECODE CODE FROM " & MAINDB & ".DBO.SCHEME " &
                                         "with (nolock) WHERE SCHEMECODE=(select SCHEMECODE from " & Trim(DataBaseName) & ".dbo.SavMaster " &
                                         "with (nolock) where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' AND ISNULL(DE,'')<>'Y') ", TranCon, "")
                If CboScheme.Items.Count > 0 Then CboScheme.Text = CboScheme.Items(0)
            End If
            ' The scheme code is whatever follows the first "`" in the scheme box text: for
            ' "Gold`12" InStr gives 5, Mid from 6 gives "12" and Val gives 12. With no "`" the
            ' whole text goes to Val. The empty database part makes SQL Server use the
            ' connection's current database.
            RsCon = SKDATA("select No_Ins,YearControl,WeightCash,Metal from .dbo.Scheme with (nolock) where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
            Txtmonths.Text = "" : TxtAmount.Text = "" : SchemeYear = "" : SchemeWC = "" : SchemeMetal = "" : FixedAmount = "N"
            If RsCon.Read Then
                If RsCon.Item("No_Ins") IsNot DBNull.Value Then Txtmonths.Text = RsCon.Item("No_Ins")
                If RsCon.Item("YearControl") IsNot DBNull.Value Then SchemeYear = RsCon.Item("YearControl")
                If RsCon.Item("WeightCash") IsNot DBNull.Value Then SchemeWC = RsCon.Item("WeightCash")
                If RsCon.Item("Metal") IsNot DBNull.Value Then SchemeMetal = RsCon.Item("Metal")
            End If
            ' SELECT INTO creates its target table, so SKCLEAR is called on that name first. The
            ' Node_ID suffix gives each node its own work table.
            SKCLEAR("SKSavTran" & Node_ID, RepTranCon)
            ' The work table joins the rows of savtran and savtranl for this number and scheme,
            ' leaving out rows marked deleted; every later query on this screen reads from it.
            STRACC = "select * INTO  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " from " & Trim(DataBaseName) & ".dbo.savtran with (nolock) where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " union all select * from " & Trim(DataBaseName) & ".dbo.savtranl with (nolock) where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & ""
            SKCREATE(STRACC, TranCon)
            ' Qty counts this account's receipts in the work table with a positive amount. Each
            ' master row read bumps i, which decides below whether there was none, one or too
            ' many.
            RsCon = SKDATA("select (select count(*) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " with (nolock) where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and RecIss='R' and isnull(Amount,0)>0 ) Qty,* from " & Trim(DataBaseName) & ".dbo.savmaster S with (nolock) where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "   and isnull(s.de,'')<>'Y' ", TranCon)
            Do While RsCon.Read
                tcuscode = RsCon.Item("cuscode")
                FixedAmount = UCase(Trim(RsCon.Item("FixedScheme") & ""))
                If UCase(Trim(RsCon.Item("RestrictAmount") & "")) = "N" Then RestrictAmountTF = False
                JoinDate = Format(RsCon.Item("JDate"), "dd/MMM/yyyy")
                HomePassBook = IIf(UCase(Trim(RsCon.Item("housecollection") & "")) = "Y", True, False)
                If UCase(Trim(FixedAmount)) = "Y" Then
                    If Not RsCon.Item("Amount") Is DBNull.Value Then TxtAmount.Text = RsCon.Item("Amount")
                End If
                i = i + 1
            Loop
            ' No master row jumps to the end, so the function returns False and the caller may try
            ' another database.
            If i = 0 Then GoTo notran
            If i > 1 Then MsgBox("Multy SavNo Please Check") : Exit Function
            If Val(tcuscode) = 0 Then MsgBox("CusCode Invalid in Savings Master Please Check") : Exit Function

            PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
            strPhotoFileName = ""
            RsCon = SKDATA("select * from .dbo.customer with (nolock) where Cuscode=" & tcuscode & " and isnull(de,'')<>'Y' ", MainCon)
            If RsCon.Read Then
                If RsCon.Item("pictpath") IsNot DBNull.Value Then
                    strPhotoFileName = RsCon.Item("pictpath")
                    If Dir(PICTPATH & "\" & strPhotoFileName, FileAttribute.Normal) <> "" Then
                        PhotoPicture.Load(PICTPATH & "/" & strPhotoFileName)
                    Else : PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                    End If
                Else : PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
                End If
            Else : PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
            End If
            RsCon.Close()
            ' A separate connection from TranStr serves the adapter and is closed once the data is
            ' filled.
            Dim TranConn As New SqlClient.SqlConnection
            TranConn.ConnectionString = TranStr : TranConn.Open()
            ' Grid columns by position: 0 No, 1 RDate, 2 Amount, 3 Weight, 4 Rate, 5 Flag, 6
            ' RecIssNo, 7 Oper_Name, 8 Remarks, 9 ChqDate, 10 ChQNo, 11 Node_Id, 12 Branch, 13
            ' RefNo, 14 Rno, 15 TotWt, 16 UpStaff, 17 schemecode, 18 RecType. TotWt is a running
            ' weight over the savings-code rows up to each row's installment and date. Rows dated
            ' after the server date are typed Advance.
            Dim da As New SqlClient.SqlDataAdapter("Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo" & _
            ",(select top 1 OperName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=s.upstaff) Oper_Name" & _
            ",Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id" & _
            ",(Select top 1 Branch from " & MAINDB & ".dbo.Branch with (nolock) where BranchCode=S.Branch)Branch,RefNo,Rno" & _
            ",isnull((select sum(isnull(Weight,0)) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " with (nolock) where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt" & _
            ",UpStaff,schemecode,(case when RecDate>'" & Format(ServerDate, "dd/MMM/yyyy") & "' then 'Advance' else 'Receipt' end) RecType" & _
            " from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " S with (nolock)" & _
            " where Cuscode in(" & savCode & "," & bonuscode & "," & diffcode & ") and SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "" & _
            " order by RecDate,No_Ins", TranConn)
            Dim ds As New DataSet()
            da.Fill(ds, "SKSavTranl" & Node_ID)
            TranConn.Close()
            With DataProduct
                .DataSource = Nothing
                .DataSource = ds.Tables("SKSavTranl" & Node_ID)
                .Columns(0).Width = 25
                .Columns(1).Width = 75
                .Columns(2).Width = 60
                .Columns(3).Width = 50
                .Columns(4).Width = 50
                .Columns(5).Width = 20
                .Columns(6).Width = 60
                ' Positions 13 to 17 (RefNo, Rno, TotWt, UpStaff, schemecode) are hidden; the
                ' column widths and hidden positions depend on the column order of the SELECT
                ' above.
                .Columns(13).Visible = False : .Columns(14).Visible = False
                .Columns(15).Visible = False : .Columns(16).Visible = False : .Columns(17).Visible = False
                ' Rows default to a light blue; advance receipts are then repainted yellow.
                .RowsDefaultCellStyle.BackColor = Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
                Dim RowIdx As Integer
                For RowIdx = 0 To .Rows.Count - 1
                    If UCase(Trim(.Item("RecType", RowIdx).Value & "")) = "ADVANCE" Then .Rows(RowIdx).DefaultCellStyle.BackColor = Color.Yellow
                Next
                .Refresh()
            End With

            LblAvgRate.Text = ""

            TxtTotAmount.Text = "" : TxtTotIns.Text = "" : TxtTotWeight.Text = ""
            ' Totals cover only the savings-code rows and leave out rows remarked "Savings
            ' Closed".
            RsCon = SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " with (nolock) where Cuscode=" & savCode & " and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "'  and ISNULL(remarks,'') not in('Savings Closed') and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "", TranCon)
            Do While RsCon.Read
                STRACC = ""
                If RsCon.Item("NoIns") IsNot DBNull.Value Then STRACC = RsCon.Item("NoIns")
                ' A zero count, amount or weight leaves its box blank rather than showing 0.
                If Val(STRACC) > 0 Then TxtTotIns.Text = Format(Val(STRACC), "0")
                STRACC = ""
                If RsCon.Item("Amount") IsNot DBNull.Value Then STRACC = RsCon.Item("Amount")
                If Val(STRACC) > 0 Then TxtTotAmount.Text = Format(Val(STRACC), "0.00")
                STRACC = ""
                If RsCon.Item("Weight") IsNot DBNull.Value Then STRACC = RsCon.Item("Weight")
                If Val(STRACC) > 0 Then TxtTotWeight.Text = Format(Val(STRACC), "0.000")
                i = i + 1
            Loop

            ' Uses the already rounded box texts: amount 50000.00 over weight 10.000 shows
            ' "Average Rate : 5000.00". Nothing shows when either total is blank or zero, which
            ' also keeps the division away from zero.
            If Not Val(TxtTotWeight.Text) = 0 And Not Val(TxtTotAmount.Text) = 0 Then LblAvgRate.Text = "Average Rate : " & Format(Val(Val(TxtTotAmount.Text) / Val(TxtTotWeight.Text)), "0.00")
            With LstAdd
                .Items.Clear() : .Clear()
                ' Reloads the address panel for the master's customer code; unlike the list
                ' handlers it also records CustomerName and MobileNo.
                RsCon = SKDATA("select * from Customer where cuscode=" & Val(tcuscode), MainCon)
                i = 0
                Do While RsCon.Read()
                    .Clear()
                    .Columns.Add(IIf(RsCon.Item("cusname") & "" = "", "", RsCon.Item("cusname")), 500, HorizontalAlignment.Left)
                    CustomerName = IIf(RsCon.Item("cusname") & "" = "", "", RsCon.Item("cusname"))
                    STRACC = "" : STRACC = IIf(RsCon.Item("sof") & "" = "", "", RsCon.Item("sof"))
                    If Not Trim(STRACC) = "" Then .Items.Add(Trim(STRACC))
                    STRACC = "" : STRACC = IIf(RsCon.Item("cof") & "" = "", "", RsCon.Item("cof"))
                    If Not Trim(STRACC) = "" Then .Items.Add(Trim(STRACC))
                    STRACC = "" : STRACC = IIf(RsCon.Item("doorno") & "" = "", "", RsCon.Item("doorno"))
                    If Not Trim(STRACC) = "" Then .Items.Add(Trim(STRACC))
                    STRACC = "" : STRACC = IIf(RsCon.Item("add1") & "" = "", "", RsCon.Item("add1"))
                    If Not Trim(STRACC) = "" Then .Items.Add(Trim(STRACC))
                    STRACC = "" : STRACC = IIf(RsCon.Item("add2") & "" = "", "", RsCon.Item("add2"))
                    If Not Trim(STRACC) = "" Then .Items.Add(Trim(STRACC))
                    STRACC = "" : STRACC = IIf(RsCon.Item("add3") & "" = "", "", RsCon.Item("add3"))
                    If Not Trim(STRACC) = "" Then .Items.Add(Trim(STRACC))
                    STRACC = "" : STRACC = IIf(RsCon.Item("area") & "" = "", "", RsCon.Item("area"))
                    If Not Trim(STRACC) = "" Then .Items.Add(Trim(STRACC))
                    STRACC = "" : STRACC = IIf(RsCon.Item("city") & "" = "", "", RsCon.Item("city") & "   ") & IIf(RsCon.Item("pincode") & "" = "", "", RsCon.Item("pincode"))
                    If Not Trim(STRACC) = "" Then .Items.Add(Trim(STRACC))
                    STRACC = "" : STRACC = IIf(RsCon.Item("phone") & "" = "", "", RsCon.Item("phone"))
                    If Not Trim(STRACC) = "" Then .Items.Add(Trim(STRACC))
                    SMSSendYN = True : STRACC = "" : STRACC = IIf(RsCon.Item("sms") & "" = "", "", RsCon.Item("sms"))
                    If UCase(Trim(STRACC)) = "N" Then SMSSendYN = False
                    STRACC = "" : STRACC = IIf(RsCon.Item("cell") & "" = "", "", RsCon.Item("cell"))
                    MobileNo = ""
                    If Not Trim(STRACC) = "" Then
                        .Items.Add(Trim(STRACC)) : MobileNo = Trim(STRACC)
                    End If
                    CustEmailID = "" : STRACC = "" : STRACC = IIf(RsCon.Item("Email") & "" = "", "", RsCon.Item("Email"))
                    If Not Trim(STRACC) = "" Then CustEmailID = Trim(STRACC)
                    i = i + 1
                Loop
                If i = 0 Then MsgBox("Party Name Invalid")
            End With
            ShowView = True
            Exit Function
' Reached only by the GoTo when no master row was found; ShowView is still False here.
notran:
        End If
    End Function
    ''' <summary>
    ''' Picking a number from the list searches only the current transaction database, unlike Enter,
    ''' which also steps back through earlier ones.
    ''' </summary>
    Private Sub CboSavNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSavNo.SelectedIndexChanged
        Dim strdb As String
        If Not Trim(CboSavNo.Text) = "" Then
            strdb = TRANDB
            If Not ShowView(strdb) Then
                MsgBox("Invalid Savings No") : Exit Sub
            End If

        End If
    End Sub
    ''' <summary>
    ''' After the designer setup the form is made a child of MainForm, and MainForm is shown so that
    ''' the child has a visible parent.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MdiParent = MainForm
        MainForm.Show()
    End Sub
#End Region

#End Region


End Class
