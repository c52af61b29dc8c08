Imports System.Data.SqlClient
Partial Module conset

    ''' <summary>The code after the backtick of a "Name`Code" entry (0 when there is none).</summary>
    Public Function CodePart(ByVal Text As String) As Double
        Return Val(Trim(Mid(Text, InStr(Trim(Text), "`") + 1)))
    End Function

    ''' <summary>
    ''' One printed page of a grid for a PrintDocument's PrintPage: the title, then the visible cells of
    ''' each row from Row on while the page has room. Row is where the next page starts; after the
    ''' last page it is back at 0 for the next print.
    ''' </summary>
    Public Sub PrintGridPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal Title As String, ByRef Row As Integer)
        Dim F As New Font("Courier New", 8), Y As Single = e.MarginBounds.Top
        If Row < 1 Then Row = 1
        e.Graphics.DrawString(Title, New Font("Courier New", 10, FontStyle.Bold), Brushes.Black, e.MarginBounds.Left, Y)
        Y = Y + 2 * F.GetHeight(e.Graphics)
        Do While Row < Grid.Rows.Count AndAlso Y < e.MarginBounds.Bottom
            Dim Line As String = ""
            For c As Integer = 0 To Grid.Cols.Count - 1
                If Grid.Cols(c).Visible Then Line = Line & LSet(CStr(Grid.Item(Row, c) & ""), 12) & " "
            Next
            e.Graphics.DrawString(Line, F, Brushes.Black, e.MarginBounds.Left, Y)
            Y = Y + F.GetHeight(e.Graphics)
            Row = Row + 1
        Loop
        e.HasMorePages = Row < Grid.Rows.Count
        If Not e.HasMorePages Then Row = 0
    End Sub

    ''' <summary>
    ''' The next financial year's transaction database name: the first 5 characters of TRANDB,
    ''' then its two-digit years at positions 6-7 and 8-9 each raised by one and kept two digits
    ''' wide, e.g. "ABCDE2324" gives "ABCDE2425" and "ABCDE0809" gives "ABCDE0910".
    ''' </summary>
    Public Function NextYearTranDB() As String
        Return Mid(Trim(TRANDB), 1, 5) & Format(Val(Mid(Trim(TRANDB), 6, 2)) + 1, "00") & Format(Val(Mid(Trim(TRANDB), 8, 2)) + 1, "00")
    End Function

    ''' <summary>Disposes each of the items that is not Nothing, in the order given.</summary>
    Public Sub DisposeAll(ByVal ParamArray Items() As IDisposable)
        For Each Item As IDisposable In Items
            If Item IsNot Nothing Then Item.Dispose()
        Next
    End Sub
End Module
