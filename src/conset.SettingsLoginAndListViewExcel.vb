Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Partial Module conset
    Public GridStr As String
    Public TransferStrEstimate As String
    Public StkMainDB As String, StkTranDb As String
    Public gUsername As String

    ''' <summary>
    ''' About seventy forms read the signed-in user from frmSKSUNMAIN.lblusercode and
    ''' .LBLUSERNAME; the main window that holds those labels is MainForm.
    ''' </summary>
    Public ReadOnly Property frmSKSUNMAIN As MainForm
        Get
            Return MainForm
        End Get
    End Property

    ''' <summary>
    ''' Reads line LineNo of a settings file in the program's folder, in the style of jewellers.txt
    ''' and YEAR.TXT: a 12-character label, then the value. A missing file or line gives "".
    ''' </summary>
    Public Function SKSettingLine(ByVal StrFile As String, ByVal LineNo As Integer) As String
        Dim StrLine As String = ""
        Dim Cnt As Integer = 0
        Dim FileNo As Integer
        SKSettingLine = ""
        If Trim(SKCurDir) = "" Then SKCurDir = CurDir()
        If Dir(SKCurDir & "\" & StrFile) = "" Then Exit Function
        FileNo = FreeFile()
        FileOpen(FileNo, SKCurDir & "\" & StrFile, OpenMode.Input, OpenAccess.Read, OpenShare.Default)
        Do While Not EOF(FileNo)
            Cnt = Cnt + 1
            StrLine = LineInput(FileNo)
            If Cnt = LineNo Then
                SKSettingLine = Trim(Mid(Trim(StrLine), 13))
                Exit Do
            End If
        Loop
        FileClose(FileNo)
    End Function

    ''' <summary>
    ''' Sets the server settings (SERVER.TXT: server, PortNo, password), the database names of the
    ''' company and financial year, their connection strings and the shared connections. With
    ''' SKFirst True the server settings are read again and the server date is fetched; with
    ''' False the connections are only rebuilt from the settings already held.
    ''' </summary>
    Public Sub consett(ByVal SKFirst As Boolean)
        Dim StrCode As String
        Dim Rs As SqlDataReader
        Dim Cmd As SqlCommand
        If SKFirst = True Or Trim(server) = "" Then
            server = SKSettingLine("SERVER.TXT", 1)
            PortNo = SKSettingLine("SERVER.TXT", 2)
            pass = SKSettingLine("SERVER.TXT", 3)
        End If
        StrCode = Trim(compcode)
        MAINDB = StrCode & "MAIN"
        TRANDB = Mid(StrCode, 1, 5) & Format(FrDate, "yy") & Format(ToDate, "yy")
        BACKDB = StrCode & "BK" & Format(FrDate, "yyyy")
        RepTranDB = StrCode & "REP"
        HOServer = server : HOCompCode = StrCode : OFFLINESERVER = server
        HeadMainDB = MAINDB : HeadTranDB = TRANDB : HeadBackDB = BACKDB : STOCKDB = TRANDB

        DbAttach = False
        On Error GoTo ErrCon
        If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
        MainCon = SKConnection(MAINDB)
        TranCon = SKConnection(TRANDB)
        BackCon = SKConnection(BACKDB)
        RepTranCon = SKConnection(RepTranDB)
        HeadMainCon = SKConnection1(HeadMainDB, HOServer)
        HeadTranCon = SKConnection1(HeadTranDB, HOServer)
        HeadBackCon = SKConnection1(HeadBackDB, HOServer)
        ' With Persist Security Info set in the settings' form of connection the password stays in
        ' the string after the test open, so the strings can be handed to new connections.
        MainStr = MainCon.ConnectionString
        TranStr = TranCon.ConnectionString
        BackStr = BackCon.ConnectionString
        RepTranStr = RepTranCon.ConnectionString
        HeadMainStr = HeadMainCon.ConnectionString
        HeadTranStr = HeadTranCon.ConnectionString
        HeadBackStr = HeadBackCon.ConnectionString
        ' The head office is this installation where its databases are this installation's own.
        HeadOffice = (HeadMainStr = MainStr And HeadTranStr = TranStr)
        MastStr = Replace(MainStr, "Initial Catalog=" & MAINDB, "Initial Catalog=master")
        ' Templates whose "=!=" & server is swapped for a branch server and whose database name is
        ' swapped for the branch's one.
        TmpStrConnectionString = Replace(MainStr, "=" & Trim(server), "==!=" & Trim(server), 1, 1)
        BranchMainStr = TmpStrConnectionString
        BranchTranStr = Replace(TranStr, "=" & Trim(server), "==!=" & Trim(server), 1, 1)
        BranchBackStr = Replace(BackStr, "=" & Trim(server), "==!=" & Trim(server), 1, 1)
        If ADOMainCon.State <> 0 Then ADOMainCon.Close()
        ADOMainCon = SKADODBConnection(MAINDB, server)

        ' The previous year's databases are used only where they exist on the server.
        PYTranDB = "" : PYBackDB = ""
        Cmd = New SqlCommand("Select Name from Master.dbo.SysDataBases with (nolock) where Name=@Name", MainCon)
        Cmd.Parameters.AddWithValue("@Name", Mid(StrCode, 1, 5) & Format(DateAdd(DateInterval.Year, -1, FrDate), "yy") & Format(DateAdd(DateInterval.Year, -1, ToDate), "yy"))
        Cmd.Connection.Open()
        Rs = Cmd.ExecuteReader
        If Rs.Read Then PYTranDB = Trim(Rs("Name") & "")
        Rs.Close()
        Cmd.Parameters("@Name").Value = StrCode & "BK" & Format(DateAdd(DateInterval.Year, -1, FrDate), "yyyy")
        Rs = Cmd.ExecuteReader
        If Rs.Read Then PYBackDB = Trim(Rs("Name") & "")
        Rs.Close()
        If SKFirst = True Then
            Rs = New SqlCommand("select getdate() CurDate", MainCon).ExecuteReader
            If Rs.Read Then ServerDate = Format(Rs("CurDate"), "dd/MMM/yyyy") : ServerTime = Format(Rs("CurDate"), "HH:mm:ss")
            Rs.Close()
            MainForm.DtpFinancialYearFrDate.Value = FrDate
            MainForm.DtpFinancialYearToDate.Value = ToDate
        End If
        MainCon.Close()
        ' The screens take DEFAULTBRANCHCODE as this installation's branch (DefaultBranch).
        DefaultBranch = Val(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))
        DbAttach = True
        Exit Sub
ErrCon:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Server " & server)
        If MainCon.State <> ConnectionState.Closed Then MainCon.Close()
    End Sub

    ''' <summary>
    ''' Loads the company's name and address (COM, add1, add2, area, city, phone, email, shortname)
    ''' from lines 2 to 9 of jewellers.txt, whose line 1 names the company code.
    ''' </summary>
    Public Sub company(ByVal CompCode As String)
        If UCase(Trim(SKSettingLine("jewellers.txt", 1))) <> UCase(Trim(CompCode)) Then Exit Sub
        COM = SKSettingLine("jewellers.txt", 2)
        add1 = SKSettingLine("jewellers.txt", 3)
        add2 = SKSettingLine("jewellers.txt", 4)
        area = SKSettingLine("jewellers.txt", 5)
        city = SKSettingLine("jewellers.txt", 6)
        phone = SKSettingLine("jewellers.txt", 7)
        email = SKSettingLine("jewellers.txt", 8)
        shortname = SKSettingLine("jewellers.txt", 9)
    End Sub

    ''' <summary>
    ''' The operator password is kept shifted as the approval screens send it from the key codes:
    ''' in upper case, digits moved up by 186 and every other character by 138.
    ''' </summary>
    Public Function SKPassCode(ByVal StrPass As String) As String
        Dim I As Integer, Ch As Integer
        SKPassCode = ""
        For I = 1 To Len(Trim(StrPass))
            Ch = Asc(UCase(Mid(Trim(StrPass), I, 1)))
            If Ch > Asc("/") And Ch < Asc(":") Then
                Ch = Ch + 138 + 48
            Else
                Ch = Ch + 138
            End If
            SKPassCode = SKPassCode + Convert.ToChar(Ch)
        Next
    End Function

    ''' <summary>
    ''' Signs in the operator whose password this is: sets UserCode, UserName and the main window's
    ''' user labels, marks the operator logged in (Lok) and writes the OperatorLog 'I' row that
    ''' the logout's 'O' row pairs with. A password that matches no operator is refused.
    ''' </summary>
    Public Function SKLogin(ByVal StrPass As String) As Boolean
        Dim Cmd As SqlCommand
        Dim Rs As SqlDataReader
        SKLogin = False
        If Trim(StrPass) = "" Then Exit Function
        Cmd = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
        Cmd.Parameters.AddWithValue("@operpass", SKPassCode(StrPass))
        If Cmd.Connection.State <> ConnectionState.Closed Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Rs = Cmd.ExecuteReader
        If Rs.Read Then
            UserCode = Val(Rs("Oper_Code") & "")
            UserName = Trim(Rs("OperName") & "")
            SKLogin = True
        End If
        Rs.Close()
        Cmd.Connection.Close()
        If SKLogin = False Then Exit Function
        gUsername = UserName
        MainForm.lblUserCode.Text = Val(UserCode)
        MainForm.lblUserName.Text = UserName
        Cmd = New SqlCommand("Insert into OperatorLog (OperName,Oper_Code,ServerDate,UpDated,UpTime,Node_ID,INOUT,Remarks) values (@OperName,@Oper_Code,@ServerDate,@UpDated,@UpTime,@Node_ID,'I',@Remarks)", MainCon)
        Cmd.Parameters.AddWithValue("@OperName", UserName)
        Cmd.Parameters.AddWithValue("@Oper_Code", UserCode)
        Cmd.Parameters.AddWithValue("@ServerDate", ServerDate.Date)
        Cmd.Parameters.AddWithValue("@UpDated", Now.Date)
        Cmd.Parameters.AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        Cmd.Parameters.AddWithValue("@Node_ID", Trim(Node_ID & ""))
        Cmd.Parameters.AddWithValue("@Remarks", "LOGIN" & Trim(TimeCaption & ""))
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Cmd.CommandText = "Update Operator set Lok='Y' where Oper_Code=@Oper_Code"
        Cmd.ExecuteNonQuery()
        Cmd.Connection.Close()
    End Function

    ''' <summary>
    ''' The start, before MainForm is made: reads what MainForm.Load reads from the program's folder
    ''' (the company code, the financial year, SKID), sets the connections and asks for the
    ''' operator's password. False when the server cannot be reached or the login is given up.
    ''' </summary>
    Public Function SKStart() As Boolean
        SKStartSettings()
        If DbAttach = False Then Return False
        Return SKLoginShow()
    End Function

    Public Sub SKStartSettings()
        SKCurDir = CurDir()
        compcode = SKSettingLine("jewellers.txt", 1)
        FrDate = CDate(SKSettingLine("YEAR.TXT", 1))
        ToDate = CDate(SKSettingLine("YEAR.TXT", 2))
        dirr = SKSettingLine("YEAR.TXT", 3)
        If Len(Trim(Environ("SKID"))) >= 4 Then Node_ID = Mid(Trim(Environ("SKID")), Len(Trim(Environ("SKID"))) - 3)
        consett(True)
    End Sub

    ''' <summary>
    ''' The login prompt: the password dialog FrmMsgBox, asked again after a wrong password. An
    ''' empty answer (Enter on an empty box, or the dialog closed) gives up and returns False.
    ''' </summary>
    Public Function SKLoginShow() As Boolean
        SKLoginShow = False
        Do
            MsgMessage = "Enter the Password"
            MsgTitle = "Login  " & Trim(compcode)
            MsgShow = "3"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            If Trim(MsgReturn) = "" Then Exit Function
            If SKLogin(MsgReturn) = True Then Return True
            MsgBox("Invalid Password")
        Loop
    End Function

    ''' <summary>
    ''' ADODB form of SKDATA: opens a static client-side recordset on the connection. On an error the
    ''' user may retry; otherwise Nothing is returned.
    ''' </summary>
    Public Function SKDATAADODB(ByVal STRSTR As String, ByVal STRDATA As ADODB.Connection) As ADODB.Recordset
        Dim Rs As ADODB.Recordset
        On Error GoTo ER1
        Rs = New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs.CursorType = ADODB.CursorTypeEnum.adOpenStatic
        Rs.LockType = ADODB.LockTypeEnum.adLockBatchOptimistic
        If STRDATA.State = 0 Then STRDATA.Open()
        Rs.Open(STRSTR, STRDATA)
        Return Rs
ER1:
        If Trim(Err.Description) <> "" Then
            If MsgBox(Err.Description & " Are You Retry ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Resume
        End If
        Return Nothing
    End Function

    Public Function ListViewToExcel(ByVal Lst As ListView) As Boolean
        Return ListViewToExcelSheet(Lst, False)
    End Function

    Public Function ListViewToExcelColor(ByVal Lst As ListView) As Boolean
        Return ListViewToExcelSheet(Lst, True)
    End Function

    ''' <summary>
    ''' ListView form of FlexGridToExcelColor: asks for the file, writes the column headers in bold
    ''' and every row under them (with each item's colours when WithColor), saves and reopens it.
    ''' </summary>
    Private Function ListViewToExcelSheet(ByVal Lst As ListView, ByVal WithColor As Boolean) As Boolean
        Dim saveFile As New SaveFileDialog
        Dim pth As String = ""
        Dim r As Integer, c As Integer
        saveFile.Filter = "(*.xlsx)|*.xlsx|(*.xls)|*.xls"
        If (saveFile.ShowDialog = Windows.Forms.DialogResult.OK) Then pth = saveFile.FileName
        saveFile.Dispose()
        If Trim(pth) = "" Then
            MsgBox("InValid File")
            Return False
        End If
        Dim xlApp As Object = StartExcel()
        If xlApp Is Nothing Then
            MsgBox("It appears that Excel is not installed on this machine. This " & "operation requires MS Excel to be installed on this " & "machine.", MsgBoxStyle.Critical)
            Return False
        End If
        Try
            xlApp.Workbooks.Add()
            For c = 0 To Lst.Columns.Count - 1
                xlApp.cells(1, c + 1).value = Lst.Columns(c).Text
                xlApp.cells(1, c + 1).EntireRow.Font.Bold = True
            Next
            For r = 0 To Lst.Items.Count - 1
                For c = 0 To Lst.Items(r).SubItems.Count - 1
                    xlApp.cells(r + 2, c + 1).value = Lst.Items(r).SubItems(c).Text & ""
                    If WithColor = True Then
                        xlApp.cells(r + 2, c + 1).interior.color = RGB(Lst.Items(r).BackColor.R, Lst.Items(r).BackColor.G, Lst.Items(r).BackColor.B)
                        xlApp.cells(r + 2, c + 1).font.color = RGB(Lst.Items(r).ForeColor.R, Lst.Items(r).ForeColor.G, Lst.Items(r).ForeColor.B)
                    End If
                Next
            Next
            For c = 0 To Lst.Columns.Count - 1
                xlApp.Columns(c + 1).AutoFit()
            Next
            ' 56 is Excel's xlExcel8, the format of an .xls file.
            If LCase(IO.Path.GetExtension(pth)) = ".xls" Then xlApp.ActiveCell.Worksheet.SaveAs(pth, 56) Else xlApp.ActiveCell.Worksheet.SaveAs(pth)
            xlApp.Workbooks.Open(pth)
            xlApp.Visible = True
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
End Module
