' Checks day-month-year date strings and fills list controls from SQL queries. Each date check
' reads the day from characters 1-2, the month from 4-5 and the year from 7 onward, turns the
' month into a three-letter English name, and tests the result with IsDate. On success it writes
' the rebuilt "dd/Mon/year" text to the module-level chkdate, so callers should read chkdate right
' after a True result. Each fill function clears the control, reads Name and Code columns through
' SKDATA, and adds items of the form "name`code". It closes the reader when the loop ends and
' returns the same control it was given.
Imports System.Data.SqlClient

Partial Module conset
    ''' <summary>
    ''' The trimmed length must be exactly 10, and the separator characters at positions 3 and 6 are
    ''' never checked. For example, "05-03-2024" becomes "05/Mar/2024", passes IsDate, and returns
    ''' True. "05-13-2024" leaves sMth empty and returns False. Any failure leaves chkdate holding
    ''' whatever an earlier call wrote.
    ''' </summary>
    Public Function SKDate(ByVal dat As String) As Boolean
        Dim sMth As String = ""
        SKDate = False
        If Len(Trim(dat)) = 10 Then
            If Mid(dat, 4, 2) = "01" Then sMth = "Jan"
            If Mid(dat, 4, 2) = "02" Then sMth = "Feb"
            If Mid(dat, 4, 2) = "03" Then sMth = "Mar"
            If Mid(dat, 4, 2) = "04" Then sMth = "Apr"
            If Mid(dat, 4, 2) = "05" Then sMth = "May"
            If Mid(dat, 4, 2) = "06" Then sMth = "Jun"
            If Mid(dat, 4, 2) = "07" Then sMth = "Jul"
            If Mid(dat, 4, 2) = "08" Then sMth = "Aug"
            If Mid(dat, 4, 2) = "09" Then sMth = "Sep"
            If Mid(dat, 4, 2) = "10" Then sMth = "Oct"
            If Mid(dat, 4, 2) = "11" Then sMth = "Nov"
            If Mid(dat, 4, 2) = "12" Then sMth = "Dec"
            ' An empty sMth means positions 4-5 were not 01 to 12, so IsDate is skipped.
            If Trim(sMth) <> "" Then
                If IsDate(Mid(dat, 1, 2) & "/" & sMth & "/" & Mid(dat, 7, 4)) Then
                    SKDate = True
                    chkdate = Mid(dat, 1, 2) & "/" & sMth & "/" & Mid(dat, 7, 4)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' This is the 8-character variant with a two-digit year in characters 7-8. For example,
    ''' "05-03-24" is tested and stored as "05/Mar/24", with the year passed on unchanged.
    ''' </summary>
    Public Function SKDateMachine(ByVal dat As String) As Boolean
        Dim sMth As String = ""
        SKDateMachine = False
        If Len(Trim(dat)) = 8 Then
            If Mid(dat, 4, 2) = "01" Then sMth = "Jan"
            If Mid(dat, 4, 2) = "02" Then sMth = "Feb"
            If Mid(dat, 4, 2) = "03" Then sMth = "Mar"
            If Mid(dat, 4, 2) = "04" Then sMth = "Apr"
            If Mid(dat, 4, 2) = "05" Then sMth = "May"
            If Mid(dat, 4, 2) = "06" Then sMth = "Jun"
            If Mid(dat, 4, 2) = "07" Then sMth = "Jul"
            If Mid(dat, 4, 2) = "08" Then sMth = "Aug"
            If Mid(dat, 4, 2) = "09" Then sMth = "Sep"
            If Mid(dat, 4, 2) = "10" Then sMth = "Oct"
            If Mid(dat, 4, 2) = "11" Then sMth = "Nov"
            If Mid(dat, 4, 2) = "12" Then sMth = "Dec"
            If Trim(sMth) <> "" Then
                If IsDate(Mid(dat, 1, 2) & "/" & sMth & "/" & Mid(dat, 7, 2)) Then
                    SKDateMachine = True
                    chkdate = Mid(dat, 1, 2) & "/" & sMth & "/" & Mid(dat, 7, 2)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' The checks are identical to SKDate: a 10-character input with a four-digit year. For
    ''' example, "31-04-2024" builds "31/Apr/2024", which IsDate rejects, so the result is False.
    ''' </summary>
    Public Function SKDateMachineNew(ByVal dat As String) As Boolean
        Dim sMth As String = ""
        SKDateMachineNew = False
        If Len(Trim(dat)) = 10 Then
            If Mid(dat, 4, 2) = "01" Then sMth = "Jan"
            If Mid(dat, 4, 2) = "02" Then sMth = "Feb"
            If Mid(dat, 4, 2) = "03" Then sMth = "Mar"
            If Mid(dat, 4, 2) = "04" Then sMth = "Apr"
            If Mid(dat, 4, 2) = "05" Then sMth = "May"
            If Mid(dat, 4, 2) = "06" Then sMth = "Jun"
            If Mid(dat, 4, 2) = "07" Then sMth = "Jul"
            If Mid(dat, 4, 2) = "08" Then sMth = "Aug"
            If Mid(dat, 4, 2) = "09" Then sMth = "Sep"
            If Mid(dat, 4, 2) = "10" Then sMth = "Oct"
            If Mid(dat, 4, 2) = "11" Then sMth = "Nov"
            If Mid(dat, 4, 2) = "12" Then sMth = "Dec"
            If Trim(sMth) <> "" Then
                If IsDate(Mid(dat, 1, 2) & "/" & sMth & "/" & Mid(dat, 7, 4)) Then
                    SKDateMachineNew = True
                    chkdate = Mid(dat, 1, 2) & "/" & sMth & "/" & Mid(dat, 7, 4)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The query lists Metal rows whose Active flag is anything but 'N', and a null flag counts as
    ''' active. Rows come in MetalOrder sequence on MainCon. Each item is the trimmed name padded by
    ''' LSet to exactly 100 characters, then a backtick, then the code. For example, "Gold" with
    ''' code "G1" becomes "Gold", 96 spaces and "`G1".
    ''' </summary>
    Public Function Metal(ByVal combo As ComboBox) As ComboBox
        Dim rsMetal As SqlDataReader
        Dim i As Integer = 0
        With combo
            .Items.Clear()
            rsMetal = SKDATA("select MetalName,MetalCode from .dbo.Metal " & " with (nolock) where isnull(Active,'')<>'N' " & "order by MetalOrder", MainCon)
            i = 0
            Do While rsMetal.Read
                ' Concatenating with "" turns a null column into an empty string before the
                ' comparison, so null names and codes become empty text.
                .Items.Add(LSet(IIf(rsMetal.Item("MetalName") & "" = "", "", Trim(rsMetal.Item("MetalName") & "")), 100) & "`" & IIf(rsMetal.Item("MetalCode") & "" = "", "", rsMetal.Item("MetalCode")))
                i = i + 1
            Loop
            If rsMetal.IsClosed = False Then rsMetal.Close()
        End With
        Return combo
    End Function

    ''' <summary>
    ''' Category columns are aliased to MetalName and MetalCode, so the item-building line matches
    ''' Metal exactly. Inactive rows are filtered the same way, but the ordering is alphabetical by
    ''' name.
    ''' </summary>
    Public Function Category(ByVal combo As ComboBox) As ComboBox
        Dim rsMetal As SqlDataReader
        Dim i As Integer = 0
        With combo
            .Items.Clear()
            rsMetal = SKDATA("select CategoryName as MetalName,CategoryCode as MetalCode from .dbo.Category " & " with (nolock) where isnull(Active,'')<>'N' " & "order by CategoryName", MainCon)
            i = 0
            Do While rsMetal.Read
                .Items.Add(LSet(IIf(rsMetal.Item("MetalName") & "" = "", "", Trim(rsMetal.Item("MetalName") & "")), 100) & "`" & IIf(rsMetal.Item("MetalCode") & "" = "", "", rsMetal.Item("MetalCode")))
                i = i + 1
            Loop
            If rsMetal.IsClosed = False Then rsMetal.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Unlike Metal, there is no Active filter and no padding. The code passes through Val, so
    ''' "Ring" with code "12" gives "Ring`12". An empty or non-numeric code gives 0, and "12A" gives
    ''' 12.
    ''' </summary>
    Public Function ProName(ByVal combo As ComboBox) As ComboBox
        Dim rsMetal As SqlDataReader
        Dim i As Integer = 0
        With combo
            .Items.Clear()
            rsMetal = SKDATA("select ProName as MetalName,ProCode as MetalCode from .dbo.Product with (nolock) order by ProName", MainCon)
            i = 0
            Do While rsMetal.Read
                .Items.Add(IIf(rsMetal.Item("MetalName") & "" = "", "", Trim(rsMetal.Item("MetalName") & "")) & "`" & Val(IIf(rsMetal.Item("MetalCode") & "" = "", "", rsMetal.Item("MetalCode"))))
                i = i + 1
            Loop
            If rsMetal.IsClosed = False Then rsMetal.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' STRSTR must return columns named Name and Code. A non-blank DEFAULTNAME is trimmed,
    ''' upper-cased and added first with no backtick. Code that splits items on the backtick
    ''' therefore finds no code part for it.
    ''' </summary>
    Public Function FillComboBox(ByVal combo As ComboBox, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, Optional ByVal DEFAULTNAME As String = "") As ComboBox
        Dim rsMetal As SqlDataReader
        Dim i As Integer = 0
        With combo
            .Items.Clear()
            .Text = ""
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(Trim(UCase(DEFAULTNAME)))
            End If
            rsMetal = SKDATA(STRSTR, STRDATA)
            i = 0
            Do While rsMetal.Read
                ' Rows whose Name is DBNull are skipped, but they still count in i.
                If rsMetal.Item("Name") Is System.DBNull.Value = False Then .Items.Add(LSet(IIf(rsMetal.Item("Name") & "" = "", "", Trim(rsMetal.Item("Name"))), 100) & "`" & IIf(rsMetal.Item("Code") & "" = "", "", rsMetal.Item("Code")))
                i = i + 1
            Loop
            If rsMetal.IsClosed = False Then rsMetal.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Items are not padded. When StringValue is 0, the code is added as text. Any other value
    ''' sends it through Val, so an empty or non-numeric code becomes 0.
    ''' </summary>
    Public Function FillComboBox1(ByVal combo As ComboBox, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, Optional ByVal DEFAULTNAME As String = "", Optional ByVal StringValue As Integer = 0) As ComboBox
        Dim rsMetal As SqlDataReader
        Dim i As Integer = 0
        With combo
            .Items.Clear()
            .Text = ""
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(Trim(UCase(DEFAULTNAME)))
            End If
            rsMetal = SKDATA(STRSTR, STRDATA)
            i = 0
            If Val(StringValue) = 0 Then
                Do While rsMetal.Read
                    If rsMetal.Item("Name") Is System.DBNull.Value = False Then .Items.Add(IIf(rsMetal.Item("Name") & "" = "", "", Trim(rsMetal.Item("Name"))) & "`" & IIf(rsMetal.Item("Code") & "" = "", "", rsMetal.Item("Code")))
                    i = i + 1
                Loop
            Else
                Do While rsMetal.Read
                    If rsMetal.Item("Name") Is System.DBNull.Value = False Then .Items.Add(IIf(rsMetal.Item("Name") & "" = "", "", Trim(rsMetal.Item("Name"))) & "`" & Val(IIf(rsMetal.Item("Code") & "" = "", "", rsMetal.Item("Code"))))
                    i = i + 1
                Loop
            End If

            If rsMetal.IsClosed = False Then rsMetal.Close()
        End With
        Return combo
    End Function
    ''' <summary>
    ''' Builds an ArrayList of SKComboClass entries and binds it, rather than adding strings to
    ''' Items. DataSource is set to Nothing first so the new list replaces the old binding. The
    ''' default entry's value is "" when StringValue is 0 and 0 otherwise. Row values keep a leading
    ''' backtick, for example "`12", while the default entry's value has none.
    ''' </summary>
    Public Function FillComboBoxSet1(ByVal combo As ComboBox, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String, ByVal StringValue As Integer) As ComboBox
        Dim rsMetal As SqlDataReader
        Dim i As Integer = 0
        With combo
            Dim arrMetal As New ArrayList
            .Text = ""
            .DataSource = Nothing
            If Val(StringValue) = 0 Then
                If Trim(DEFAULTNAME) <> "" Then
                    arrMetal.Add(New SKComboClass(Trim(UCase(DEFAULTNAME)), ""))
                End If
            Else
                If Trim(DEFAULTNAME) <> "" Then
                    arrMetal.Add(New SKComboClass(Trim(UCase(DEFAULTNAME)), 0))
                End If
            End If
            rsMetal = SKDATA(STRSTR, STRDATA)
            i = 0
            If Val(StringValue) = 0 Then
                Do While rsMetal.Read
                    If rsMetal.Item("Name") Is System.DBNull.Value = False Then arrMetal.Add(New SKComboClass(IIf(rsMetal.Item("Name") & "" = "", "", Trim(rsMetal.Item("Name"))), "`" & IIf(rsMetal.Item("Code") & "" = "", "", rsMetal.Item("Code"))))
                    i = i + 1
                Loop
            Else
                Do While rsMetal.Read
                    If rsMetal.Item("Name") Is System.DBNull.Value = False Then arrMetal.Add(New SKComboClass(IIf(rsMetal.Item("Name") & "" = "", "", Trim(rsMetal.Item("Name"))), "`" & Val(IIf(rsMetal.Item("Code") & "" = "", "", rsMetal.Item("Code")))))
                    i = i + 1
                Loop
            End If
            If rsMetal.IsClosed = False Then rsMetal.Close()
            ' The blank entry is added only when there is no default and no rows were read at all.
            ' If every row had a null Name, i is above zero, so the bound list can still be empty.
            If Trim(DEFAULTNAME) = "" And i = 0 Then arrMetal.Add(New SKComboClass("", ""))
            ' DisplayMember and ValueMember must be set before DataSource so the binding picks up
            ' the "Description" and "Value" names as soon as the list is attached.
            .DisplayMember = "Description"
            .ValueMember = "Value"
            .DataSource = arrMetal
        End With
        Return combo
    End Function
    ''' <summary>
    ''' This follows the same format as FillComboBox, but for a ListBox. Null names are not skipped:
    ''' they become an empty name padded to 100 characters, followed by the code.
    ''' </summary>
    Public Function FillListBox(ByVal List As ListBox, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String) As ListBox
        Dim rsMetal As SqlDataReader
        Dim i As Integer = 0
        With List
            .Items.Clear()
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(Trim(UCase(DEFAULTNAME)))
            End If
            rsMetal = SKDATA(STRSTR, STRDATA)
            i = 0
            Do While rsMetal.Read
                .Items.Add(LSet(IIf(rsMetal.Item("Name") & "" = "", "", Trim(rsMetal.Item("Name") & "")), 100) & "`" & IIf(rsMetal.Item("Code") & "" = "", "", rsMetal.Item("Code")))
                i = i + 1
            Loop
            If rsMetal.IsClosed = False Then rsMetal.Close()
        End With
        Return List
    End Function
    ''' <summary>
    ''' Null names are kept here too, as 100 spaces followed by the code. DEFAULTNAME, when given,
    ''' is the first item and has no backtick.
    ''' </summary>
    Public Function FillCheckedListBox(ByVal List As CheckedListBox, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String) As CheckedListBox
        Dim rsMetal As SqlDataReader
        Dim i As Integer = 0
        With List
            .Items.Clear()
            If Trim(DEFAULTNAME) <> "" Then
                .Items.Add(Trim(UCase(DEFAULTNAME)))
            End If
            rsMetal = SKDATA(STRSTR, STRDATA)
            i = 0
            Do While rsMetal.Read
                .Items.Add(LSet(Trim(rsMetal.Item("Name") & ""), 100) & "`" & IIf(rsMetal.Item("Code") & "" = "", "", rsMetal.Item("Code")))
                i = i + 1
            Loop
            If rsMetal.IsClosed = False Then rsMetal.Close()
        End With
        Return List
    End Function

End Module
