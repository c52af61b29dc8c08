Partial Module conset

    Public Function bullion(ByVal idate As Date, ByVal Purity As Double, ByVal Metal As String) As Double

        Dim strini, strsql As String
        Dim Ro As SqlClient.SqlDataReader
        Dim Cmd As SqlClient.SqlCommand

        strini = ""
        Metal = Replace(Metal, "'", "''")
        Dim Inserted As Boolean = False

NewBull:

        strsql = "select gr,Rno from " & Trim(MAINDB) & ".dbo.Bullion with (nolock) where isnull(de,'')<>'Y' and purity=" & Val(Purity) & " and metal='" & Trim(Metal) & "' and idate='" & idate.ToString("dd/MMM/yyyy") & "' order by rno desc"

        strini = strsql

        Cmd = New SqlClient.SqlCommand(strsql, TranCon)
        ' State is nonzero for every state except Closed, so an open connection is closed first,
        ' because Open on an open connection throws.
        If Cmd.Connection.State Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Ro = Cmd.ExecuteReader
        bullion = 0
        If Ro.Read Then
            If UCase(Trim(Metal)) = "G" Then
                If Not (Ro.Item("gr") Is DBNull.Value) Then

                    ' A zero rate stays 0, and any other rate is rounded to two places, e.g.
                    ' 5123.456 gives 5123.46. Metals other than G and S return 0 even when a row
                    ' exists.
                    bullion = IIf(Ro.Item("gr") = 0, 0, Format(Ro.Item("gr"), "0.00"))

                End If

            ElseIf UCase(Trim(Metal)) = "S" Then
                If Not (Ro.Item("gr") Is DBNull.Value) Then

                    bullion = IIf(Ro.Item("gr") = 0, 0, Format(Ro.Item("gr"), "0.00"))

                End If
            End If
        Else
            strsql = "select gr,Rno from " & Trim(MAINDB) & ".dbo.Bullion with (nolock) where  isnull(de,'')<>'Y' and purity=" & Val(Purity) & " and metal='" & Trim(Metal) & "' order by rno desc"
            strini = strsql
            Ro = SKDATA(strsql, MainCon)
            If Not Inserted AndAlso Ro.Read Then

                ' The gr value is copied into the statement text before SKCREATE is given MainCon.
                strsql = "Insert Into " & Trim(MAINDB) & ".Dbo.Bullion (Metal,IDate,GR,Purity,UpDated,UpTime,UpStaff)" _
                         & " values ('" & Trim(Metal) & "','" & idate.ToString("dd/MMM/yyyy") & "'," & Ro.Item("gr") & "," _
                         & Val(Purity) & ",'" & Now.ToString("dd/MMM/yyyy") & "','" & TimeOfDay & "','AUTO')"

                strini = strsql
                SKCREATE(strsql, MainCon)
                ' The fallback copies the newest rate for this metal and purity to idate, tagged
                ' AUTO, then re-queries so the next pass finds it. With no row at all, the rate
                ' stays 0 and nothing is inserted.
                Inserted = True
                GoTo NewBull
            End If
        End If

        If Ro IsNot Nothing Then Ro.Close()
        Cmd.Connection.Close()
        Exit Function

    End Function

    Public Function bullionJewel(ByVal idate As Date, ByVal StockTypeCode As Integer, ByVal Result As String) As Double

        Dim strini, strsql As String
        Dim Ro As SqlClient.SqlDataReader
        Dim Cmd As SqlClient.SqlCommand

        strini = ""
        ' Brackets the column name and doubles any "]" so Result is used only as a column
        ' identifier.
        Dim ResultCol As String = "[" & Replace(Result, "]", "]]") & "]"

        strsql = "select " & ResultCol & ",Rno from " & Trim(MAINDB) & ".dbo.MarketRate with (nolock) where isnull(de,'')<>'Y' and StockTypeCode=" & Val(StockTypeCode) & " and idate='" & idate.ToString("dd/MMM/yyyy") & "' order by rno desc"
        strini = strsql

        Cmd = New SqlClient.SqlCommand(strsql, TranCon)
        If Cmd.Connection.State Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Ro = Cmd.ExecuteReader
        bullionJewel = 0
        If Ro.Read Then
            ' A null column becomes "", and Val("") gives 0.
            bullionJewel = Val(Ro.Item(Result) & "")
        Else
            ' Unlike bullion, nothing is inserted. The latest row on or before idate is used,
            ' newest IDate first, and with none the result is 0.
            strsql = "select " & ResultCol & ",IDate,Rno from " & Trim(MAINDB) & ".dbo.MarketRate with (nolock) where isnull(de,'')<>'Y' and StockTypeCode=" & Val(StockTypeCode) & " and idate<='" & idate.ToString("dd/MMM/yyyy") & "' order by IDate Desc, Rno desc"
            strini = strsql
            Ro.Close()
            Ro = SKDATA(strsql, MainCon)
            If Ro.Read Then
                bullionJewel = Val(Ro.Item(Result) & "")
            End If
        End If

        If Ro IsNot Nothing Then Ro.Close()
        Exit Function

    End Function

    Public Function DOPRate(ByVal idate As Date, ByVal DOP As String) As Double

        Dim strini, strsql As String
        Dim Ro As SqlClient.SqlDataReader
        Dim Cmd As SqlClient.SqlCommand

        strini = ""
        DOP = Replace(DOP, "'", "''")
        Dim Inserted As Boolean = False

NewDOPRate:
        strsql = "select Rate,Rno from " & Trim(MAINDB) & ".dbo.DOPRateMaster with (nolock) where isnull(de,'')<>'Y' and DOP='" & Trim(DOP) & "' and idate='" & idate.ToString("dd/MMM/yyyy") & "' order by rno desc"
        strini = strsql

        Cmd = New SqlClient.SqlCommand(strsql, TranCon)
        If Cmd.Connection.State Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Ro = Cmd.ExecuteReader
        DOPRate = 0
        If Ro.Read Then
            If Not (Ro.Item("Rate") Is DBNull.Value) Then
                DOPRate = IIf(Ro.Item("Rate") = 0, 0, Format(Ro.Item("Rate"), "0.00"))
            End If
        Else
            strsql = "select Rate,Rno from " & Trim(MAINDB) & ".dbo.DOPRateMaster with (nolock) where  isnull(de,'')<>'Y' and DOP='" & Trim(DOP) & "' order by rno desc"

            strini = strsql
            Ro = SKDATA(strsql, MainCon)
            If Not Inserted AndAlso Ro.Read Then

                strsql = "Insert Into " & Trim(MAINDB) & ".Dbo.DOPRateMaster (DOP,IDate,Rate,UpDated,UpTime,UpStaff)" _
                         & " values ('" & Trim(DOP) & "','" & idate.ToString("dd/MMM/yyyy") & "'," & Ro.Item("rate") _
                         & ",'" & Now.ToString("dd/MMM/yyyy") & "','" & TimeOfDay & "','AUTO')"
                strini = strsql
                SKCREATE(strsql, MainCon)
                ' This is the same carry-forward as bullion: the newest rate for this DOP is saved
                ' under idate, then read again.
                Inserted = True
                GoTo NewDOPRate
            End If

        End If

        If Ro IsNot Nothing Then Ro.Close()
        Cmd.Connection.Close()
        Exit Function

    End Function

    Public Function Machinebullion(ByVal idate As Date, ByVal Purity As Double, ByVal Metal As String, ByVal StrUpTime As String) As Double

        Dim strini, strsql As String
        Dim Ro As SqlClient.SqlDataReader
        Dim Cmd As SqlClient.SqlCommand

        strini = ""
        Metal = Replace(Metal, "'", "''")
        StrUpTime = Replace(StrUpTime, "'", "''")
        Dim Inserted As Boolean = False

NewBull:
        strsql = "select gr,Rno from " & Trim(MAINDB) & ".dbo.Bullion with (nolock) where  isnull(de,'')<>'Y' and purity=" & Val(Purity) & " and metal='" & Trim(Metal) & "' and idate='" & idate.ToString("dd/MMM/yyyy") & "' and UpTime<='" & StrUpTime & "' order by rno desc"

        strini = strsql


        Cmd = New SqlClient.SqlCommand(strsql, TranCon)
        If Cmd.Connection.State Then Cmd.Connection.Close()
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Ro = Cmd.ExecuteReader
        Machinebullion = 0
        If Ro.Read Then
            If UCase(Trim(Metal)) = "G" Then
                If Not (Ro.Item("gr") Is DBNull.Value) Then

                    Machinebullion = IIf(Ro.Item("gr") = 0, 0, Format(Ro.Item("gr"), "0.00"))

                End If

            ElseIf UCase(Trim(Metal)) = "S" Then
                If Not (Ro.Item("gr") Is DBNull.Value) Then

                    Machinebullion = IIf(Ro.Item("gr") = 0, 0, Format(Ro.Item("gr"), "0.00"))

                End If
            End If
        Else
            strsql = "select gr,Rno from " & Trim(MAINDB) & ".dbo.Bullion with (nolock) where  isnull(de,'')<>'Y' and purity=" & Val(Purity) & " and metal='" & Trim(Metal) & "' order by rno desc"

            strini = strsql

            Ro = SKDATA(strsql, MainCon)
            If Not Inserted AndAlso Ro.Read Then

                strsql = "Insert Into " & Trim(MAINDB) & ".Dbo.Bullion (Metal,IDate,GR,Purity,UpDated,UpTime,UpStaff)" _
                         & " values ('" & Trim(Metal) & "','" & idate.ToString("dd/MMM/yyyy") & "'," & Ro.Item("gr") & "," _
                         & Val(Purity) & ",'" & Now.ToString("dd/MMM/yyyy") & "','" & StrUpTime & "','AUTO')"

                strini = strsql
                SKCREATE(strsql, MainCon)
                Inserted = True
                GoTo NewBull
            End If

        End If

        If Ro IsNot Nothing Then Ro.Close()
        Cmd.Connection.Close()
        Exit Function

    End Function

    Public Function SKFileClose(ByVal FileNo As Integer) As Boolean

        ' On failure, the exception text is left in SKFileCloseMessage.
        SKFileClose = False
        SKFileCloseMessage = ""
        Try
            FileClose(FileNo)
            SKFileClose = True
        Catch ex As Exception
            SKFileClose = False
            SKFileCloseMessage = ex.Message
        End Try

    End Function

    Public Function SKMsgBox(ByVal StrMessage As String, ByVal StrMsgStyle As String, ByVal StrMsgFocus As String, ByVal StrMsgType As String, ByVal StrMsgDefault As String, ByVal StrMsgTitle As String) As String
        ' Only stores the settings in the module fields and returns StrMsgDefault. Nothing is
        ' shown here.
        MsgReturn = StrMsgDefault
        MsgMessage = StrMessage
        MsgTitle = StrMsgTitle
        MsgShow = StrMsgType
        MsgFocus = StrMsgFocus
        MsgStyle = StrMsgStyle
        SKMsgBox = MsgReturn
    End Function

    Public Function SKFileAccess(ByVal StrFileName As String) As Boolean
        SKFileAccess = False
        SKFileCloseAccess = ""
        Try
            ' File number 222 is fixed, and if it is already open FileOpen fails and this returns
            ' False. The file is closed at once, so this only tests that it can be read.
            FileOpen(222, StrFileName, OpenMode.Input, OpenAccess.Read, , Len(222))
            FileClose(222)
            SKFileAccess = True
        Catch ex As Exception
            SKFileAccess = False
            SKFileCloseAccess = ex.Message
        End Try

    End Function

    Public Function VersionCheck(ByVal StrCompCode As String) As Boolean
        VersionCheck = False
        ' With RunOpt off, no check is made and login is always allowed.
        If RunOpt = False Then
            VersionCheck = True
            Exit Function
        End If

        Dim Re1Str, Re2Str, StrNodeId As String
        Dim Ro As SqlClient.SqlDataReader
        Dim BnkDateTime, LoginDate As Date
        Dim LoginTime As Date

GetVer:
        StrNodeId = Trim(SKPARAMCONTROL("VERSIONUPDATEEXCEPTNODE", "ParamText"))
        ' Every node ID is matched with "!" on both sides, so an entry in VERSIONUPDATEEXCEPTNODE
        ' must be written as "!N5!" to match a Node_ID of N5. "!ESUS!" is always exempt.
        StrNodeId = "!ESUS!," & StrNodeId

FirstVer:
        Re1Str = ""
        Re2Str = ""

        Ro = SKDATA("Select Re1,Re2 from .dbo.Code with (nolock)", MainCon)

        If Ro.Read Then
            Re1Str = Trim(Ro.Item("Re1") & "")
            Re2Str = Trim(Ro.Item("Re2") & "")
        End If
        Ro.Close()
AcuVer:
        ' A login no later than Re2 skips the update and is graded at OldVer. An empty Re1 or Re2
        ' always takes the update path.
        If Trim(Re2Str) = "" Or Trim(Re1Str) = "" Then
        Else
            BnkDateTime = CDate(Re1Str)
            LoginDate = CDate(Re2Str)
            LoginTime = CDate(TimeCaption)

            If Not (LoginTime > LoginDate) Then
                GoTo OldVer
            End If
        End If

        ' Shifts the window forward: the old Re2 becomes Re1 and this TimeCaption becomes Re2.
        ' With Re2 empty, both become TimeCaption.
        If Trim(Re2Str) = "" Then Re2Str = TimeCaption
        Re1Str = Re2Str
        Re2Str = TimeCaption

        ' This machine and the exempt nodes return True before Code is written, so they never move
        ' the stored times.
        If UCase(Trim(ComputerName)) = "DEVHOST.EXAMPLE" Then
            VersionCheck = True
            Exit Function
        End If

        If InStr(StrNodeId, "!" & Trim(Node_ID) & "!") > 0 Then
            VersionCheck = True
            Exit Function
        End If

        If SKCREATE1("UpDate Code Set Re1='" & Trim(Re1Str) & "',Re2='" & Trim(Re2Str) & "'", MainCon) Then
            ' After the re-read, Re2 equals TimeCaption, so the second pass goes to OldVer and
            ' returns True through the equal branch.
            GoTo FirstVer
        Else
            MsgBox("Login UpDate Failure")
            ' Only the listed company codes are refused when Code cannot be written.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            Else
                VersionCheck = True
            End If

            Exit Function
        End If

OldVer:
        ' For a login older than Re1, the listed company codes get False and every other company
        ' is let in after the warning.
        If LoginTime < BnkDateTime Then
            MsgBox("You Are Using Older Version." & vbCrLf & "Kindly Online UpDate Or Offline UpDate", MsgBoxStyle.Critical, "S.Solsatro")
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            Else
                VersionCheck = True
            End If

        ElseIf LoginTime < LoginDate Then
            MsgBox("You Are Using Previous Version." & vbCrLf & "Kindly Online UpDate Or Offline UpDate", MsgBoxStyle.Information, "S.Solsatro")
            VersionCheck = True
            Exit Function
        ElseIf LoginTime = LoginDate Then
            VersionCheck = True
            Exit Function
        Else
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            Else
                VersionCheck = True
            End If

        End If

NewVer:

    End Function

    Public Function SKDATA(ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection) As SqlClient.SqlDataReader
        Dim Cmd As SqlClient.SqlCommand
        On Error GoTo ER1
RTrySKDATA:
        Cmd = New SqlClient.SqlCommand(STRSTR, STRDATA)
        If Cmd.Connection.State Then Cmd.Connection.Close()
        ' The command timeout reuses the connection's timeout in seconds.
        Cmd.CommandTimeout = STRDATA.ConnectionTimeout
        Cmd.Connection.Open()
        Return Cmd.ExecuteReader
        Exit Function
ER1:
        ' Yes repeats the failing statement. No, or an error with no description, hands the error
        ' on to the caller.
        If Trim(Err.Description) <> "" Then
            If MsgBox(Err.Description & " Are You Retry ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Resume
        End If
        Err.Raise(Err.Number, Err.Source, Err.Description)
    End Function

    Public Function SKDATA1(ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection) As SqlClient.SqlDataReader
        Dim Cmd As SqlClient.SqlCommand
        On Error GoTo ER1
RTrySKDATA1:
        Cmd = New SqlClient.SqlCommand(STRSTR, STRDATA)
        If Cmd.Connection.State Then Cmd.Connection.Close()
        Cmd.CommandTimeout = STRDATA.ConnectionTimeout
        Cmd.Connection.Open()
        Return Cmd.ExecuteReader
        Exit Function
' Errors are swallowed without a prompt, and Nothing is returned.
ER1:
    End Function

End Module
