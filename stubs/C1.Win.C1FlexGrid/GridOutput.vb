' Working replacement for ComponentOne's C1FlexGrid (no registry serves it), written for OBVITO:
' printing the grid through a PrintDocument (PrintGrid) and saving it as an .xls workbook with
' NPOI (SaveExcel), in the one shape each that OBVITO calls.
Imports System.Drawing.Printing
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace C1.Win.C1FlexGrid

    Partial Public Class C1FlexGrid

#Region "SaveExcel"
        ''' <summary>
        ''' Writes the grid to an Excel 97-2003 workbook: numbers as numbers, other values as text.
        ''' IncludeFixedCells adds the fixed rows and columns, VisibleOnly leaves out hidden ones,
        ''' AsDisplayed writes the formatted text.
        ''' </summary>
        Public Sub SaveExcel(fileName As String, sheetName As String, flags As FileFlags)
            If _editor IsNot Nothing Then FinishEditing(False)
            Dim withFixed As Boolean = (flags And FileFlags.IncludeFixedCells) <> 0
            Dim visibleOnly As Boolean = (flags And FileFlags.VisibleOnly) <> 0
            Dim asDisplayed As Boolean = (flags And FileFlags.AsDisplayed) <> 0
            Dim wb As New HSSFWorkbook()
            Dim sh As ISheet = wb.CreateSheet(WorkbookUtil.CreateSafeSheetName(If(String.IsNullOrEmpty(sheetName), "Sheet1", sheetName)))
            ' Formatting is limited here: only the cells of fixed rows get a style, which is bold
            ' text, and the grid's own colors, fonts and merged ranges are not carried over.
            ' ComponentOne's SaveExcel also writes the grid's formatting.
            Dim bold As ICellStyle = wb.CreateCellStyle()
            Dim bf As IFont = wb.CreateFont()
            bf.IsBold = True
            bold.SetFont(bf)
            Dim cols As New List(Of Integer)
            For c As Integer = If(withFixed, 0, _cols.Fixed) To _cols.Count - 1
                If Not visibleOnly OrElse _cols(c).WidthDisplay > 0 Then cols.Add(c)
            Next
            Dim outRow As Integer = 0
            For r As Integer = If(withFixed, 0, _rows.Fixed) To _rows.Count - 1
                If visibleOnly AndAlso Not _rows(r).Visible Then Continue For
                Dim xr As IRow = sh.CreateRow(outRow)
                For i As Integer = 0 To cols.Count - 1
                    Dim c As Integer = cols(i)
                    Dim v As Object = _rows(r).Values(c)
                    If v Is Nothing Then Continue For
                    Dim cell As ICell = xr.CreateCell(i)
                    If asDisplayed Then
                        cell.SetCellValue(DisplayText(r, c))
                    ElseIf IsNumber(v) Then
                        cell.SetCellValue(Convert.ToDouble(v))
                    ElseIf TypeOf v Is Boolean Then
                        cell.SetCellValue(CBool(v))
                    Else
                        cell.SetCellValue(v.ToString())
                    End If
                    If r < _rows.Fixed Then cell.CellStyle = bold
                Next
                outRow += 1
            Next
            For i As Integer = 0 To cols.Count - 1
                sh.SetColumnWidth(i, Math.Min(255 * 256, Math.Max(1, _cols(cols(i)).WidthDisplay) * 256 \ 7))
            Next
            ' The workbook is always written in the Excel 97-2003 binary format, whatever the file
            ' name's extension. Only the IncludeFixedCells, VisibleOnly and AsDisplayed flags are
            ' read; any other FileFlags value is ignored.
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                wb.Write(fs)
            End Using
        End Sub
#End Region

#Region "PrintGrid"
        Private _printFlags As PrintGridFlags
        Private _printHeader As String
        Private _printFooter As String
        Private _printPages As List(Of List(Of Integer))
        Private _printPage As Integer
        Private _printScale As Single

        ''' <summary>
        ''' Prints the grid through PrintParameters.PrintDocument after the dialogs the flags ask
        ''' for. Header and footer are "left TAB centre TAB right"; {0} is the page, {1} the pages.
        ''' Returns False when a dialog was cancelled.
        ''' </summary>
        Public Function PrintGrid(docName As String, flags As PrintGridFlags, header As String, footer As String) As Boolean
            If _editor IsNot Nothing Then FinishEditing(False)
            Dim doc As PrintDocument = _printer.PrintDocument
            doc.DocumentName = docName
            _printFlags = flags : _printHeader = If(header, "") : _printFooter = If(footer, "")
            ' With no printer installed (as on a machine without a print system) nothing can be
            ' printed or previewed: the grid prints nothing and says so by returning False.
            If Not doc.PrinterSettings.IsValid Then Return False
            If (flags And PrintGridFlags.ShowPageSetupDialog) <> 0 Then
                Using d As New PageSetupDialog With {.Document = doc}
                    If d.ShowDialog() <> DialogResult.OK Then Return False
                End Using
            End If
            If (flags And PrintGridFlags.ShowPrintDialog) <> 0 Then
                Using d As New PrintDialog With {.Document = doc, .UseEXDialog = True}
                    If d.ShowDialog() <> DialogResult.OK Then Return False
                End Using
            End If
            AddHandler doc.BeginPrint, AddressOf Doc_BeginPrint
            AddHandler doc.PrintPage, AddressOf Doc_PrintPage
            Try
                If (flags And PrintGridFlags.ShowPreviewDialog) <> 0 Then
                    Using d As New PrintPreviewDialog With {.Document = doc}
                        d.ShowDialog()
                    End Using
                Else
                    doc.Print()
                End If
            Finally
                RemoveHandler doc.BeginPrint, AddressOf Doc_BeginPrint
                RemoveHandler doc.PrintPage, AddressOf Doc_PrintPage
            End Try
            Return True
        End Function

        Private Sub Doc_BeginPrint(sender As Object, e As PrintEventArgs)
            _printPages = Nothing
            _printPage = 0
        End Sub

        Private Function TextHeight(text As String, f As Font) As Integer
            Return If(text = "", 0, f.Height + 6)
        End Function

        ''' <summary>Splits the visible data rows into pages at the scale the flags ask for.</summary>
        Private Sub PlanPages(area As Rectangle)
            Dim totalW As Integer = 0, fixedH As Integer = 0, totalH As Integer = 0
            For c As Integer = 0 To _cols.Count - 1
                totalW += _cols(c).WidthDisplay
            Next
            For r As Integer = 0 To _rows.Count - 1
                If r < _rows.Fixed Then fixedH += _rows(r).HeightDisplay
                totalH += _rows(r).HeightDisplay
            Next
            Dim availH As Integer = area.Height - TextHeight(_printHeader, _printer.HeaderFont) - TextHeight(_printFooter, _printer.FooterFont)
            _printScale = 1
            If (_printFlags And (PrintGridFlags.FitToPageWidth Or PrintGridFlags.FitToPage)) <> 0 AndAlso totalW > area.Width Then _printScale = CSng(area.Width / totalW)
            If (_printFlags And PrintGridFlags.FitToPage) <> 0 AndAlso totalH * _printScale > availH Then _printScale = CSng(availH / totalH)
            _printPages = New List(Of List(Of Integer))
            Dim page As New List(Of Integer)
            Dim y As Single = fixedH * _printScale
            For r As Integer = _rows.Fixed To _rows.Count - 1
                Dim h As Single = _rows(r).HeightDisplay * _printScale
                If h = 0 Then Continue For
                If page.Count > 0 AndAlso y + h > availH Then
                    _printPages.Add(page) : page = New List(Of Integer) : y = fixedH * _printScale
                End If
                page.Add(r) : y += h
            Next
            _printPages.Add(page)
        End Sub

        Private Sub DrawHeaderFooter(g As Graphics, text As String, f As Font, band As Rectangle)
            If text = "" Then Return
            Dim parts() As String = text.Replace("{0}", CStr(_printPage + 1)).Replace("{1}", CStr(_printPages.Count)).Split(ControlChars.Tab)
            For i As Integer = 0 To Math.Min(parts.Length, 3) - 1
                Using sf As New StringFormat With {.Alignment = CType(i, StringAlignment), .LineAlignment = StringAlignment.Center}
                    g.DrawString(parts(i), f, Brushes.Black, band, sf)
                End Using
            Next
        End Sub

        Private Sub Doc_PrintPage(sender As Object, e As PrintPageEventArgs)
            Dim area As Rectangle = e.MarginBounds
            If _printPages Is Nothing Then PlanPages(area)
            Dim g As Graphics = e.Graphics
            Dim hh As Integer = TextHeight(_printHeader, _printer.HeaderFont)
            Dim fh As Integer = TextHeight(_printFooter, _printer.FooterFont)
            DrawHeaderFooter(g, _printHeader, _printer.HeaderFont, New Rectangle(area.X, area.Y, area.Width, hh))
            DrawHeaderFooter(g, _printFooter, _printer.FooterFont, New Rectangle(area.X, area.Bottom - fh, area.Width, fh))
            Dim rowsToPrint As New List(Of Integer)
            For r As Integer = 0 To _rows.Fixed - 1
                If _rows(r).HeightDisplay > 0 Then rowsToPrint.Add(r)
            Next
            rowsToPrint.AddRange(_printPages(_printPage))
            Dim lastCol As Integer = -1
            For c As Integer = 0 To _cols.Count - 1
                If _cols(c).WidthDisplay > 0 Then lastCol = c
            Next
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.TranslateTransform(area.X, area.Y + hh)
            g.ScaleTransform(_printScale, _printScale)
            Dim pageW As Integer = CInt(area.Width / _printScale)
            Dim y As Integer = 0
            For Each r As Integer In rowsToPrint
                Dim h As Integer = _rows(r).HeightDisplay
                Dim x As Integer = 0
                For c As Integer = 0 To _cols.Count - 1
                    Dim w As Integer = _cols(c).WidthDisplay
                    If w = 0 OrElse x >= pageW Then Continue For
                    If c = lastCol AndAlso ((_printFlags And PrintGridFlags.ExtendLastCol) <> 0 OrElse _extendLastCol) Then w = Math.Max(w, pageW - x)
                    DrawCell(g, r, c, New Rectangle(x, y, w, h), False)
                    x += w
                Next
                y += h
            Next
            g.Restore(state)
            _printPage += 1
            e.HasMorePages = _printPage < _printPages.Count
        End Sub
#End Region

    End Class

End Namespace
