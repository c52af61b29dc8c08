Imports System.Data.SqlClient
''' <summary>
''' What the plain masters share (metals, karats, stock types, counters, branches and the like):
''' each lists its table in its grid Msf with SNo first, the table's code as Code (hidden) and
''' the other columns under their own names, and its Add, Delete and Save work on that grid as
''' FrmSize's do. The screens with one entry at a time (products, ledgers, operators) save
''' through MasterWrite.
''' </summary>
Partial Module conset

    ''' <summary>
    ''' Fills a master's grid from StrSql (with its parameters as name/value pairs) and numbers
    ''' its rows; Code stays hidden.
    ''' </summary>
    Public Sub MasterView(ByVal Msf As C1.Win.C1FlexGrid.C1FlexGrid, ByVal StrSql As String, ByVal ParamArray Params() As Object)
        Dim Ds As New DataSet
        Dim DaRead As New SqlDataAdapter(StrSql, MainStr)
        For LopI As Integer = 0 To UBound(Params) - 1 Step 2
            DaRead.SelectCommand.Parameters.AddWithValue(Params(LopI), Params(LopI + 1))
        Next
        DaRead.Fill(Ds, "SKMaster" & Node_ID)
        With Msf
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKMaster" & Node_ID)
            .Cols(0).Width = 40
            .Cols("Code").Visible = False
            For LopI As Integer = 1 To .Cols.Count - 1
                If .Cols(LopI).Visible And .Cols(LopI).Width < 100 Then .Cols(LopI).Width = IIf(LopI = 1, 250, 100)
            Next
            For LopI As Integer = 1 To .Rows.Count - 1
                .Item(LopI, 0) = LopI
            Next
            .Col = 1
        End With
    End Sub

    ''' <summary>A new row at the end, numbered, with the cursor on its first column.</summary>
    Public Sub MasterAdd(ByVal Msf As C1.Win.C1FlexGrid.C1FlexGrid)
        With Msf
            .Rows.Add()
            .Row = .Rows.Count - 1 : .Col = 1
            Call MasterNumber(Msf)
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' A row never saved goes at once; a saved row is hidden, and Save deletes it.
    ''' </summary>
    Public Sub MasterDelete(ByVal Msf As C1.Win.C1FlexGrid.C1FlexGrid)
        With Msf
            If .Row < 1 Then Exit Sub
            If Trim(.Item(.Row, "Code") & "") = "" Then .Rows.Remove(.Row) Else .Rows(.Row).Visible = False
        End With
        Call MasterNumber(Msf)
    End Sub

    Private Sub MasterNumber(ByVal Msf As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim Rno As Integer = 0
        For Lopj As Integer = 1 To Msf.Rows.Count - 1
            If Msf.Rows(Lopj).Visible Then Rno = Rno + 1 : Msf.Item(Lopj, 0) = Rno
        Next
    End Sub

    ''' <summary>Enter moves to the next column, and from the last to the next row (a new one at the end).</summary>
    Public Sub MasterKeyDown(ByVal Msf As C1.Win.C1FlexGrid.C1FlexGrid, ByVal e As KeyEventArgs)
        If e.KeyCode <> Keys.Enter Then Exit Sub
        With Msf
            If .Col < .Cols.Count - 1 Then
                .Col = .Col + 1
            ElseIf .Row = .Rows.Count - 1 Then
                Call MasterAdd(Msf)
            Else
                .Row = .Row + 1 : .Col = 1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Saves the grid into Table: every column but SNo and Code is written under its own name
    ''' (numbers by Val, text in upper case). Rows without a code are added with Fixed's
    ''' column/value pairs (the parent the screen is filtered on); hidden rows are deleted.
    ''' </summary>
    Public Function MasterSave(ByVal Msf As C1.Win.C1FlexGrid.C1FlexGrid, ByVal Table As String, ByVal CodeColumn As String,
                               ByVal NameColumn As String, ByVal Retire As String, ByVal ParamArray Fixed() As Object) As Boolean
        Dim Lines As New List(Of Dictionary(Of String, Object))
        With Msf
            For LopI As Integer = 1 To .Rows.Count - 1
                Dim Line As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                Line("Code") = Trim(.Item(LopI, "Code") & "")
                Line("Deleted") = Not .Rows(LopI).Visible
                For LopJ As Integer = 1 To .Cols.Count - 1
                    If String.Compare(.Cols(LopJ).Name, "Code", True) <> 0 And .Cols(LopJ).Name <> "" Then
                        If IsNumericType(.Cols(LopJ).DataType) Then
                            Line(.Cols(LopJ).Name) = Val(.Item(LopI, LopJ) & "")
                        ElseIf .Cols(LopJ).DataType Is GetType(Date) Then
                            Line(.Cols(LopJ).Name) = IIf(IsDate(.Item(LopI, LopJ)), .Item(LopI, LopJ), Nothing)
                        Else
                            Line(.Cols(LopJ).Name) = UCase(Trim(.Item(LopI, LopJ) & ""))
                        End If
                    End If
                Next
                If Line.ContainsKey("Active") AndAlso Line("Active") = "" Then Line("Active") = "Y"
                If Line("Code") = "" And .Rows(LopI).Visible Then
                    For LopJ As Integer = 0 To UBound(Fixed) - 1 Step 2
                        If Val(Fixed(LopJ + 1) & "") = 0 Then MsgBox("Select Valid " & Fixed(LopJ), MsgBoxStyle.Information, "LANVALIO") : Return False
                        Line(Fixed(LopJ)) = Fixed(LopJ + 1)
                    Next
                End If
                Lines.Add(Line)
            Next
        End With
        MasterSave = MasterWrite(Table, CodeColumn, NameColumn, Retire, Lines)
    End Function

    ''' <summary>
    ''' One entry for MasterWrite, from the screens that save one at a time: its old code ("" for
    ''' a new one), whether it is deleted, and its column/value pairs.
    ''' </summary>
    Public Function MasterLine(ByVal Code As String, ByVal Deleted As Boolean, ByVal ParamArray Values() As Object) As List(Of Dictionary(Of String, Object))
        Dim Line As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Line("Code") = Trim(Code) : Line("Deleted") = Deleted
        For LopJ As Integer = 0 To UBound(Values) - 1 Step 2
            Line(Values(LopJ)) = Values(LopJ + 1)
        Next
        Return New List(Of Dictionary(Of String, Object)) From {Line}
    End Function

    ''' <summary>The code of the active row of a parent master by its name (0 for none, or ALL).</summary>
    Public Function MasterParent(ByVal Table As String, ByVal CodeColumn As String, ByVal NameColumn As String, ByVal Name As String) As Double
        Dim Cmd As New SqlCommand("select top 1 " & CodeColumn & " from " & Table & " where " & NameColumn & "=@Name and isnull(Active,'')<>'N'", New SqlConnection(MainStr))
        Cmd.Parameters.AddWithValue("@Name", Trim(Name))
        Cmd.Connection.Open()
        MasterParent = Val(Cmd.ExecuteScalar() & "")
        Cmd.Connection.Close()
    End Function

    Private Function IsNumericType(ByVal T As Type) As Boolean
        If T Is Nothing Then Return False
        Select Case Type.GetTypeCode(T)
            Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Decimal, TypeCode.Double, TypeCode.Single
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Writes the lines into Table at head office (and into this branch's database where that is
    ''' another one; only into Str where one is given), all or none. Each line gives the columns to write, its old code as "Code"
    ''' ("" for a new line) and "Deleted". A line without a name, or with a name that another row
    ''' has, stops the save. A new line takes the code it gives under CodeColumn, else the first
    ''' free number after the highest, and gets it back there. Deleting sets Retire ('N' for Active, 'Y' for de), or
    ''' removes the row where the table has no such flag.
    ''' </summary>
    Public Function MasterWrite(ByVal Table As String, ByVal CodeColumn As String, ByVal NameColumn As String, ByVal Retire As String,
                                ByVal Lines As List(Of Dictionary(Of String, Object)), Optional ByVal Str As String = "") As Boolean
        Dim RetireValue As String = IIf(UCase(Retire) = "DE", "Y", "N")
        Dim Live As String = IIf(Retire = "", "", " and isnull(" & Retire & ",'')<>@Retire")
        Dim Cons As New List(Of SqlConnection), Trans As New List(Of SqlTransaction)
        Dim Cmd As SqlCommand
        Dim LopI As Integer = 0
        For Each Line In Lines
            LopI = LopI + 1
            If Line("Deleted") Then Continue For
            If Trim(Line(NameColumn) & "") = "" Then
                MsgBox("Enter The " & NameColumn & " in Line " & LopI, MsgBoxStyle.Information, "LANVALIO") : Return False
            End If
            Cmd = New SqlCommand("select count(*) from " & Table & " where " & NameColumn & "=@Name" & Live & IIf(Line("Code") = "", "", " and " & CodeColumn & "<>@Code"), New SqlConnection(IIf(Str = "", HeadMainStr, Str)))
            Cmd.Parameters.AddWithValue("@Name", Line(NameColumn))
            Cmd.Parameters.AddWithValue("@Code", Line("Code"))
            Cmd.Parameters.AddWithValue("@Retire", RetireValue)
            Cmd.Connection.Open()
            Dim Found As Integer = Cmd.ExecuteScalar()
            Cmd.Connection.Close()
            If Found > 0 Then
                MsgBox("This " & NameColumn & " [" & Line(NameColumn) & "] Already Exist", MsgBoxStyle.Information, "LANVALIO") : Return False
            End If
        Next
        Try
            Cons.Add(New SqlConnection(IIf(Str = "", HeadMainStr, Str)))
            If Str = "" And HeadOffice = False And MainStr <> HeadMainStr Then Cons.Add(New SqlConnection(MainStr))
            For Each Con In Cons
                Con.Open() : Trans.Add(Con.BeginTransaction)
            Next
            For Each Line In Lines
                If Line("Code") = "" And Line("Deleted") Then Continue For
                Dim OldCode As String = Line("Code")
                If Line("Code") = "" And (Not Line.ContainsKey(CodeColumn) OrElse Trim(Line(CodeColumn) & "") = "") Then
                    Cmd = New SqlCommand("select max(" & CodeColumn & ") from " & Table, Cons(0), Trans(0))
                    Dim Free As Double = Val(Cmd.ExecuteScalar() & "")
                    Do
                        Free = Free + 1
                        Cmd = New SqlCommand("select count(*) from " & Table & " where " & CodeColumn & "=@Code", Cons(0), Trans(0))
                        Cmd.Parameters.AddWithValue("@Code", Free)
                    Loop While Cmd.ExecuteScalar() > 0
                    Line(CodeColumn) = Free
                End If
                Dim StrColumn As String = "", StrInsert As String = ""
                For Each Col As String In Line.Keys
                    If (Col <> "Code" Or String.Compare(Col, CodeColumn, True) = 0) And Col <> "Deleted" And Not (OldCode <> "" And String.Compare(Col, CodeColumn, True) = 0) Then
                        StrColumn = StrColumn & IIf(StrColumn = "", "", ",") & Col & IIf(OldCode = "", "", "=@" & Col)
                        StrInsert = StrInsert & IIf(StrInsert = "", "", ",") & "@" & Col
                    End If
                Next
                For K As Integer = 0 To Cons.Count - 1
                    If Line("Deleted") And Retire = "" Then
                        Cmd = New SqlCommand("delete from " & Table & " where " & CodeColumn & "=@Code", Cons(K), Trans(K))
                    ElseIf Line("Deleted") Then
                        Cmd = New SqlCommand("update " & Table & " set " & Retire & "=@Retire where " & CodeColumn & "=@Code", Cons(K), Trans(K))
                        Cmd.Parameters.AddWithValue("@Retire", RetireValue)
                    ElseIf OldCode = "" Then
                        Cmd = New SqlCommand("insert into " & Table & " (" & StrColumn & ") values (" & StrInsert & ")", Cons(K), Trans(K))
                    Else
                        Cmd = New SqlCommand("update " & Table & " set " & StrColumn & " where " & CodeColumn & "=@Code", Cons(K), Trans(K))
                    End If
                    For Each Col As String In Line.Keys
                        If Col <> "Deleted" Then Cmd.Parameters.AddWithValue("@" & Col, IIf(Line(Col) Is Nothing, DBNull.Value, Line(Col)))
                    Next
                    Cmd.ExecuteNonQuery()
                Next
            Next
            For Each Tr In Trans
                Tr.Commit()
            Next
            MasterWrite = True
        Catch ex As Exception
            For Each Tr In Trans
                Tr.Rollback()
            Next
            MsgBox(ex.Message, MsgBoxStyle.Critical, "LANVALIO Warning")
            MasterWrite = False
        Finally
            For Each Con In Cons
                Con.Close()
            Next
        End Try
    End Function
End Module
