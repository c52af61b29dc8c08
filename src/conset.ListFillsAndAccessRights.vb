' Fills list views and combo boxes from queries run through SKDATA, answers menu-rights questions
' from SecurityMast, and builds column lists for a table. Each fill clears the control, adds a
' default entry first where the method takes one, adds an item per row until the reader is
' exhausted, closes the reader, and returns the same control it was given. The rights checks build
' their query with the control code's quotes doubled and report whether a matching row exists, or
' read one count from it. FetchCol opens its own ADO connection for each call and closes it in its
' Finally block.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>
    ''' The query must return columns named Name and Code, or the reader lookups throw. Rows with a
    ''' null Name are skipped. Each item's text is Name padded or cut by LSet to exactly 100
    ''' characters, then a backtick, then Code. For example, Name "Gold" and Code "12" give "Gold",
    ''' 96 spaces and "`12", so the code always starts at character 102.
    ''' </summary>
    Public Function FillListView(ByVal ListView As ListView, ByVal StrWidth As Integer, ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection, Optional ByVal DEFAULTNAME As String = "") As ListView
        Dim I As Integer
        Dim J As Integer
        Dim ITM1 As ListViewItem
        Dim dr As SqlDataReader

        With ListView
            .Clear()
            I = 0 : J = 0
            .Items.Clear()
            .Clear()
            ' Clear removes columns as well as items, so the single column of width StrWidth is
            ' added after it.
            .Columns.Add("", StrWidth, HorizontalAlignment.Left)
            ' The default entry is added before the query rows, so it is the first item. It has no
            ' backtick or code, and a blank or whitespace default adds nothing.
            If Trim(DEFAULTNAME) <> "" Then .Items.Add(Trim(DEFAULTNAME))
            dr = conset.SKDATA(STRSTR, STRDATA)
            I = 0
            Do While dr.Read()
                If dr.Item("Name") IsNot DBNull.Value Then
                    .Items.Add(LSet(IIf(Trim(dr("Name") & "") = "", "", Trim(dr("Name"))), 100) & "`" & IIf(dr("Code") & "" = "", "", dr("Code")))
                End If
                I = I + 1
            Loop
            If Not (dr.IsClosed) Then dr.Close()
            Return ListView
        End With
    End Function

    ''' <summary>
    ''' Works like FillListView but shows two columns with the header hidden. The second column
    ''' holds Code1, which the query must also return, or the default code for the default row.
    ''' </summary>
    Public Function FillListViewMulty(ByVal ListView As ListView, ByVal StrWidth As Integer, ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection, ByVal DEFAULTNAME As String, ByVal DefaultCode As String, ByVal StrWidth1 As Integer) As ListView
        Dim I As Integer
        Dim J As Integer
        Dim ITM1 As ListViewItem
        Dim dr As SqlDataReader
        With ListView
            .Clear()
            I = 0 : J = 0
            .Items.Clear()
            .Clear()
            .Columns.Add("", StrWidth, HorizontalAlignment.Left)
            .Columns.Add("", StrWidth1, HorizontalAlignment.Left)
            .HeaderStyle = ColumnHeaderStyle.None
            ' SubItems.Add(0) creates the second-column cell, and its text is then replaced by the
            ' trimmed code.
            If Trim(DEFAULTNAME) <> "" Then .Items.Add(Trim(DEFAULTNAME)) : .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(DefaultCode)
            dr = conset.SKDATA(STRSTR, STRDATA)
            I = 0
            Do While dr.Read()
                If dr.Item("Name") IsNot DBNull.Value Then
                    .Items.Add(LSet(IIf(Trim(dr("Name") & "") = "", "", Trim(dr("Name"))), 100) & "`" & IIf(dr("Code") & "" = "", "", dr("Code")))
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(dr("Code1") & "")
                End If
                I = I + 1
            Loop
            If Not (dr.IsClosed) Then dr.Close()
            Return ListView
        End With
    End Function

    ''' <summary>
    ''' Works like FillListView, and also checks each row whose Sno equals Rno, so the query must
    ''' return Sno as well.
    ''' </summary>
    Public Function FillListViewChecked(ByVal ListView As ListView, ByVal StrWidth As Integer, ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection, ByVal DEFAULTNAME As String, ByVal Rno As Integer) As ListView
        Dim I As Integer
        Dim J As Integer
        Dim ITM1 As ListViewItem
        Dim dr As SqlDataReader

        With ListView
            .Clear()
            I = 0 : J = 0
            .Items.Clear()
            .Clear()
            .Columns.Add("", StrWidth, HorizontalAlignment.Left)
            If Trim(DEFAULTNAME) <> "" Then .Items.Add(Trim(DEFAULTNAME))
            dr = conset.SKDATA(STRSTR, STRDATA)
            I = 0
            Do While dr.Read()
                If dr.Item("Name") IsNot DBNull.Value Then
                    .Items.Add(LSet(IIf(Trim(dr("Name") & "") = "", "", Trim(dr("Name"))), 100) & "`" & IIf(dr("Code") & "" = "", "", dr("Code")))
                    ' Val turns a null or non-numeric Sno into 0, so when Rno is 0 those rows are
                    ' checked too. Several rows with the same Sno are all checked.
                    If Val(dr("Sno") & "") = Rno Then .Items(.Items.Count - 1).Checked = True
                End If
                I = I + 1
            Loop
            If Not (dr.IsClosed) Then dr.Close()
            Return ListView
        End With
    End Function
    ''' <summary>
    ''' Adds only the trimmed Name of each row, with no code. Unlike the other list fills, a null
    ''' Name is not skipped and becomes an empty item.
    ''' </summary>
    Public Function FillListView1(ByVal ListView As ListView, ByVal StrWidth As Integer, ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection, ByVal DEFAULTNAME As String) As ListView
        Dim I As Integer
        Dim J As Integer
        Dim ITM1 As ListViewItem
        Dim dr As SqlDataReader

        With ListView
            .Clear()
            I = 0 : J = 0
            .Items.Clear()
            .Clear()
            .Columns.Add("", StrWidth, HorizontalAlignment.Left)
            If Trim(DEFAULTNAME) <> "" Then .Items.Add(Trim(DEFAULTNAME))
            dr = conset.SKDATA(STRSTR, STRDATA)
            I = 0
            Do While dr.Read()
                .Items.Add(IIf(dr("Name") & "" = "", "", Trim(dr("Name") & "")))
                I = I + 1
            Loop
            If Not (dr.IsClosed) Then dr.Close()
            Return ListView
        End With
    End Function
    ''' <summary>
    ''' Returns True when the query yields at least one row. Only the first row is read before the
    ''' reader is closed.
    ''' </summary>
    Public Function GetRecord(ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection) As Boolean
        Dim DR As SqlDataReader
        GetRecord = False

        DR = conset.SKDATA(STRSTR, STRDATA)
        If DR.Read() Then
            GetRecord = True
        End If
        If Not (DR.IsClosed) Then DR.Close()
    End Function

    ''' <summary>
    ''' Lists the Area values from Params that are not blank and whose Active is not 'N', sorted by
    ''' Area. There is no distinct, so repeated values appear more than once.
    ''' </summary>
    Public Function AreaBox(ByVal combo As ComboBox) As ComboBox
        Dim I As Integer
        Dim J As Integer
        Dim DR As SqlDataReader
        With combo
            .Items.Clear()
            ' The value is aliased MetalName so that the read loop is the same in each of the
            ' Params boxes below.
            DR = SKDATA("select Area MetalName from .dbo.Params with (nolock) where isnull(area,'')<>'' and isnull(Active,'')<>'N' order by Area", conset.MainCon)
            Do While DR.Read
                .Items.Add(IIf(DR("MetalName") & "" = "", "", Trim(DR("MetalName"))))
                I = I + 1
            Loop
            If Not (DR.IsClosed) Then DR.Close()
            Return combo
        End With
    End Function

    ''' <summary>
    ''' Same as AreaBox, for the City column.
    ''' </summary>
    Public Function CityBox(ByVal combo As ComboBox) As ComboBox
        Dim I As Integer
        Dim J As Integer
        Dim DR As SqlDataReader
        With combo
            .Items.Clear()
            DR = SKDATA("select City MetalName from .dbo.Params with (nolock) where isnull(City,'')<>'' and isnull(Active,'')<>'N'  order by City", conset.MainCon)
            Do While DR.Read
                .Items.Add(IIf(DR("MetalName") & "" = "", "", Trim(DR("MetalName"))))
                I = I + 1
            Loop
            If Not (DR.IsClosed) Then DR.Close()
            Return combo
        End With
    End Function

    ''' <summary>
    ''' Same as AreaBox, for the BloodGroup column.
    ''' </summary>
    Public Function BloodGroupBox(ByVal combo As ComboBox) As ComboBox
        Dim I As Integer
        Dim J As Integer
        Dim DR As SqlDataReader
        With combo
            .Items.Clear()
            DR = SKDATA("select BloodGroup MetalName from .dbo.Params with (nolock) where isnull(BloodGroup,'')<>'' and isnull(Active,'')<>'N'  order by BloodGroup", conset.MainCon)
            Do While DR.Read
                .Items.Add(IIf(DR("MetalName") & "" = "", "", Trim(DR("MetalName"))))
                I = I + 1
            Loop
            If Not (DR.IsClosed) Then DR.Close()
            Return combo
        End With
    End Function

    ''' <summary>
    ''' Adds the first column of any query, skipping nulls. Unlike the list fills, the default entry
    ''' is upper-cased.
    ''' </summary>
    Public Function FillComboBoxNormal(ByVal combo As ComboBox, ByVal STRSTR As String, ByVal STRDATA As SqlClient.SqlConnection, ByVal DEFAULTNAME As String) As ComboBox
        Dim I As Integer
        Dim DR As SqlDataReader
        With combo
            .Items.Clear()
            If Trim(DEFAULTNAME) <> "" Then .Items.Add(Trim(UCase(DEFAULTNAME)))
            DR = SKDATA(STRSTR, STRDATA)
            I = 0
            Do While DR.Read
                If Not (DR(0) Is DBNull.Value) Then .Items.Add(IIf(DR(0) & "" = "", "", Trim(DR(0))))
                I = I + 1
            Loop
            If Not (DR.IsClosed) Then DR.Close()
            Return combo
        End With
    End Function
    ''' <summary>
    ''' Same as AreaBox, for the Religion column.
    ''' </summary>
    Public Function ReligionBox(ByVal combo As ComboBox) As ComboBox
        Dim I As Integer
        Dim J As Integer
        Dim DR As SqlDataReader
        With combo
            .Items.Clear()
            DR = SKDATA("select Religion MetalName from .dbo.Params with (nolock) where isnull(Religion,'')<>''  and isnull(Active,'')<>'N' order by Religion", conset.MainCon)
            Do While DR.Read
                .Items.Add(IIf(DR("MetalName") & "" = "", "", Trim(DR("MetalName"))))
                I = I + 1
            Loop
            If Not (DR.IsClosed) Then DR.Close()
            Return combo
        End With
    End Function

    ''' <summary>
    ''' Same as AreaBox, for the Category column.
    ''' </summary>
    Public Function CategoryBox(ByVal combo As ComboBox) As ComboBox
        Dim I As Integer
        Dim J As Integer
        Dim DR As SqlDataReader
        With combo
            .Items.Clear()
            DR = SKDATA("select Category MetalName from .dbo.Params with (nolock) where isnull(Category,'')<>''  and isnull(Active,'')<>'N' order by Category", conset.MainCon)
            Do While DR.Read
                .Items.Add(IIf(DR("MetalName") & "" = "", "", Trim(DR("MetalName"))))
                I = I + 1
            Loop
            If Not (DR.IsClosed) Then DR.Close()
            Return combo
        End With
    End Function

    ''' <summary>
    ''' True only when a SecurityMast row for this control and operator has Visible 'Y' and Active
    ''' other than 'N'.
    ''' </summary>
    Public Function SKVisible(ByVal ControlCode As String, ByVal Oper_Code As Double) As Boolean
        Dim dr As SqlDataReader
        dr = SKDATA("select ControlCode from .dbo.SecurityMast with (nolock) where controlcode='" & Replace(Trim(ControlCode), "'", "''") & "' and Oper_Code=" & Val(Oper_Code) & " and  isnull(Visible,'')='Y' and isnull(active,'')<>'N'", conset.MainCon)
        If dr.Read() Then
            SKVisible = True
        Else
            SKVisible = False
        End If
        If Not dr.IsClosed Then dr.Close()
    End Function

    ''' <summary>
    ''' Same test as SKVisible, but on the Access flag.
    ''' </summary>
    Public Function SKAccess(ByVal ControlCode As String, ByVal Oper_Code As Double) As Boolean
        Dim dr As SqlDataReader
        dr = SKDATA("select ControlCode from .dbo.SecurityMast with (nolock) where controlcode='" & Replace(Trim(ControlCode), "'", "''") & "' and Oper_Code=" & Val(Oper_Code) & " and isnull(Access,'')='Y' and isnull(active,'')<>'N'", conset.MainCon)
        If dr.Read() Then
            SKAccess = True
        Else
            SKAccess = False
        End If
        If Not dr.IsClosed Then dr.Close()
    End Function

    ''' <summary>
    ''' Oper_Code is not used. The result is True when any row for the control, whatever its
    ''' operator or Active value, has a non-empty MnuPass.
    ''' </summary>
    Public Function SKPass(ByVal ControlCode As String, ByVal Oper_Code As Double) As Boolean
        Dim dr As SqlDataReader = Nothing
        dr = SKDATA("select ControlCode from .dbo.SecurityMast with (nolock) where controlcode='" & Replace(Trim(ControlCode), "'", "''") & "' and isnull(MnuPass,'')<>'' ", conset.MainCon)
        If dr.Read() Then
            SKPass = True
        Else
            SKPass = False
        End If
        If Not dr.IsClosed Then dr.Close()
    End Function

    ''' <summary>
    ''' Matches Oper_Pass against the MnuPass of any row for the control. Operator and Active are
    ''' not part of the test.
    ''' </summary>
    Public Function SKPassValid(ByVal ControlCode As String, ByVal Oper_Code As Double, ByVal Oper_Pass As String) As Boolean
        Dim dr As SqlDataReader = Nothing
        dr = SKDATA("select ControlCode from .dbo.SecurityMast with (nolock) where controlcode='" & Replace(Trim(ControlCode), "'", "''") & "' and isnull(MnuPass,'')='" & Replace(Oper_Pass, "'", "''") & "' ", conset.MainCon)
        If dr.Read() Then
            SKPassValid = True
        Else
            SKPassValid = False
        End If
        If Not dr.IsClosed Then dr.Close()
    End Function

    ''' <summary>
    ''' StrAllow is a column name placed as is into the select. The result is that column's value
    ''' from the row granting Access, with null read as 0, and 0 when no such row exists. For
    ''' example, a stored 3 returns 3.
    ''' </summary>
    Public Function SKAllowCnt(ByVal ControlCode As String, ByVal Oper_Code As Double, ByVal StrAllow As String) As Double
        Dim dr As SqlDataReader
        dr = SKDATA("select isnull(" & StrAllow & ",0) Cnt from .dbo.SecurityMast with (nolock) where controlcode='" & Replace(Trim(ControlCode), "'", "''") & "' and Oper_Code=" & Val(Oper_Code) & " and isnull(Access,'')='Y' and isnull(active,'')<>'N'", conset.MainCon)
        If dr.Read() Then
            SKAllowCnt = Val(dr("Cnt") & "")
        Else
            SKAllowCnt = 0
        End If
        If Not dr.IsClosed Then dr.Close()
    End Function

    ''' <summary>
    ''' Returns the table's column names joined by commas, each prefixed with StrAlias and a dot
    ''' when an alias is given. For example, columns Code and Name with alias "a" give
    ''' "a.Code,a.Name". Type 0 leaves out fields whose ADO Attributes value is 16 or 24, type 2
    ''' keeps every field, and any other value lists the dbo columns that are not identity columns.
    ''' </summary>
    Public Function FetchCol(ByVal tblname As String, ByVal StrAlias As String, ByVal STRDATA As SqlClient.SqlConnection, ByVal STRDATATYPE As Integer) As String
        Dim Cnfig As New ADODB.Connection
        Dim FaName As ADODB.Field
        Dim FRs As New ADODB.Recordset
        Dim CntFld As Boolean = True
        FetchCol = ""
        If Cnfig.State Then Cnfig.Close()
        ' The connection goes to the module's server and to the database named by STRDATA. STRDATA
        ' itself is only read for that name and is never opened.
        Cnfig.ConnectionString = "provider=sqloledb;server=" & server & ";database=" & STRDATA.Database & ";uid=sa;password=" & pass
        Cnfig.Open()
        Try
        If FRs.State Then FRs.Close()
        FRs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        FRs.CursorType = ADODB.CursorTypeEnum.adOpenStatic
        FRs.LockType = ADODB.LockTypeEnum.adLockBatchOptimistic
        If STRDATATYPE = 0 Then
            ' The where 1=2 filter returns no rows but still gives the field list.
            FRs.Open("select * from " & tblname & " with (nolock)  where 1=2", Cnfig)
            For Each FaName In FRs.Fields
                If CntFld Then
                    If Not (FaName.Attributes = 16 Or FaName.Attributes = 24) Then
                        FetchCol = FetchCol & IIf(StrAlias = "", "", StrAlias & ".") & FaName.Name & ","
                    End If
                Else
                    FetchCol = FetchCol & IIf(StrAlias = "", "", StrAlias & ".") & FaName.Name & ","
                End If
            Next
        ElseIf STRDATATYPE = 2 Then
            FRs.Open("select * from " & tblname & " with (nolock)  where 1=2", Cnfig)
            For Each FaName In FRs.Fields
                FetchCol = FetchCol & IIf(StrAlias = "", "", StrAlias & ".") & FaName.Name & ","
            Next
        Else
            ' Here tblname is a string literal in the query, so its quotes are doubled. In the
            ' other branches it is a table reference.
            FRs.Open("select COLUMN_NAME, TABLE_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_SCHEMA = 'dbo' and table_name='" & Replace(tblname, "'", "''") & "' and COLUMNPROPERTY(object_id(TABLE_NAME), COLUMN_NAME, 'IsIdentity') <> 1 ", Cnfig)
            If Not FRs.BOF Then FRs.MoveFirst()
            Do While Not FRs.EOF
                FetchCol = FetchCol & IIf(StrAlias = "", "", StrAlias & ".") & FRs.Fields("column_Name").Value & ","
                FRs.MoveNext()
            Loop
        End If
        ' Drops the trailing comma. A result of one character or less, including an empty one, is
        ' left as it is.
        If Len(FetchCol) > 1 Then FetchCol = Mid(FetchCol, 1, Len(FetchCol) - 1)
        Finally
        ' The connection is opened before the Try, so from that point the recordset and connection
        ' are closed even when the column read throws.
        If FRs.State Then FRs.Close()
        If Cnfig.State Then Cnfig.Close()
        End Try
    End Function
End Module
