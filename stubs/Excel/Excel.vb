' Plain stand-in for the Excel application (a host program, not to be had here). OBVITO reaches
' it only late-bound through CreateObject("Excel.Application"): Mono's CreateObject has no COM and
' instead makes the class whose ProgId attribute (or, lacking one, whose full name) is the ProgId,
' looking through the calling assembly and every .dll and .exe in the program's folder. This class
' is found that way because the OBVITO build copies Excel.dll beside the program. Its namespace is
' not "Excel", which would clash with the file alias "Imports Excel = ..." in FrmWornOutInWard.SplReport.
' It only lets the code run: Workbooks.Open and Visible show nothing, SaveAs writes nothing; the
' sheets keep the cell values written to them, because the coloured export (conset
' FlexGridToExcelColor) reads them back.
Imports System.Runtime.InteropServices

Namespace ExcelStandIn

    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property SheetsInNewWorkbook As Integer = 1
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public ReadOnly Property Worksheets As New Sheets(Me)
        Friend Property ActiveSheet As Worksheet

        Public ReadOnly Property ActiveCell As Range
            Get
                Return ActiveSheet.Cells(1, 1)
            End Get
        End Property

        Public Function Cells(ByVal Row As Integer, ByVal Column As Integer) As Range
            Return ActiveSheet.Cells(Row, Column)
        End Function

        Public Function Columns(ByVal Column As Integer) As Range
            Return New Range(ActiveSheet, 1, Column, 1, Column, True)
        End Function

        Public Function Range(ByVal Cell1 As Range, ByVal Cell2 As Range) As Range
            Return New Range(ActiveSheet, Cell1.Row, Cell1.Column, Cell2.Row, Cell2.Column, False)
        End Function
    End Class

    Public Class Workbooks
        Private ReadOnly App As Application

        Friend Sub New(ByVal App As Application)
            Me.App = App
        End Sub

        ''' <summary>Would show the file in Excel; the stand-in has nothing to show it in.</summary>
        Public Sub Open(ByVal FileName As String)
        End Sub

        ''' <summary>A new workbook with one sheet, "Sheet1", which becomes the active sheet.</summary>
        Public Sub Add()
            App.Worksheets.Clear()
            App.Worksheets.Add()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly App As Application
        Private ReadOnly List As New List(Of Worksheet)

        Friend Sub New(ByVal App As Application)
            Me.App = App
        End Sub

        Default Public ReadOnly Property Item(ByVal Name As String) As Worksheet
            Get
                Return List.Find(Function(S) String.Equals(S.Name, Name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        ''' <summary>Adds "Sheet" and the next number, and makes it the active sheet.</summary>
        Public Function Add() As Worksheet
            Dim Sheet As New Worksheet(App, "Sheet" & (List.Count + 1))
            List.Add(Sheet)
            App.ActiveSheet = Sheet
            Return Sheet
        End Function

        Friend Sub Clear()
            List.Clear()
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly App As Application
        Friend ReadOnly Values As New Dictionary(Of Long, Object)
        Public ReadOnly Property Name As String

        Friend Sub New(ByVal App As Application, ByVal Name As String)
            Me.App = App
            Me.Name = Name
        End Sub

        Public Sub [Select]()
            App.ActiveSheet = Me
        End Sub

        ''' <summary>Would save the workbook; the stand-in writes no file.</summary>
        Public Sub SaveAs(ByVal FileName As String, Optional ByVal FileFormat As Object = Nothing)
        End Sub

        Friend Function Cells(ByVal Row As Integer, ByVal Column As Integer) As Range
            Return New Range(Me, Row, Column, Row, Column, False)
        End Function
    End Class

    ''' <summary>A cell, a block of cells or a whole column (Columns(n)).</summary>
    Public Class Range
        Private ReadOnly IsColumn As Boolean
        Friend ReadOnly Row, Column, LastRow, LastColumn As Integer
        Public ReadOnly Property Worksheet As Worksheet
        Public ReadOnly Property Font As New Font()
        Public ReadOnly Property Interior As New Interior()
        Public ReadOnly Property Borders As New Borders()
        Public Property VerticalAlignment As Integer
        Public Property HorizontalAlignment As Integer

        Friend Sub New(ByVal Sheet As Worksheet, ByVal Row As Integer, ByVal Column As Integer, ByVal LastRow As Integer, ByVal LastColumn As Integer, ByVal IsColumn As Boolean)
            Worksheet = Sheet
            Me.Row = Row
            Me.Column = Column
            Me.LastRow = LastRow
            Me.LastColumn = LastColumn
            Me.IsColumn = IsColumn
        End Sub

        Private Shared Function Key(ByVal Row As Integer, ByVal Column As Integer) As Long
            Return CLng(Row) * 100000L + Column
        End Function

        ''' <summary>The value of the top-left cell; Nothing when it was never written.</summary>
        Public Property Value As Object
            Get
                Dim Result As Object = Nothing
                Worksheet.Values.TryGetValue(Key(Row, Column), Result)
                Return Result
            End Get
            Set(ByVal NewValue As Object)
                Worksheet.Values(Key(Row, Column)) = NewValue
            End Set
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Worksheet, Row, 1, LastRow, 16384, False)
            End Get
        End Property

        Public Sub AutoFit()
        End Sub

        Public Sub Merge()
        End Sub

        ''' <summary>Deleting a column moves the columns to its right one place left.</summary>
        Public Sub Delete()
            If Not IsColumn Then Return
            Dim Moved As New Dictionary(Of Long, Object)
            For Each Cell In Worksheet.Values
                Dim R As Integer = CInt(Cell.Key \ 100000L), C As Integer = CInt(Cell.Key Mod 100000L)
                If C < Column Then Moved(Cell.Key) = Cell.Value
                If C > Column Then Moved(Key(R, C - 1)) = Cell.Value
            Next
            Worksheet.Values.Clear()
            For Each Cell In Moved
                Worksheet.Values(Cell.Key) = Cell.Value
            Next
        End Sub
    End Class

    Public Class Font
        Public Property Bold As Boolean
        Public Property Size As Double = 11
        Public Property Name As String = "Calibri"
    End Class

    Public Class Interior
        Public Property Color As Integer
    End Class

    Public Class Borders
        Public Property Weight As Integer
    End Class
End Namespace
