' Exports a C1FlexGrid to an Excel workbook through late-bound COM automation. It copies header
' captions, cell text, fonts and non-white back colours, then rebuilds the grid's merged runs as
' Excel merges. FlexGridToExcelColor asks for a target path, gets an instance from StartExcel,
' fills worksheets, deletes the columns it flagged as hidden and saves. It then kills only the
' EXCEL processes that appeared after it began. After a successful save it calls StartExcel again
' to show the saved file.
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Partial Module conset
    ''' <summary>
    ''' Returns True only once SaveAs has run. A cancelled dialog, a blank path, missing Excel or
    ''' any exception (whose message is shown) leaves the result False.
    ''' </summary>
    Public Function FlexGridToExcelColor(ByVal Msf As C1.Win.C1FlexGrid.C1FlexGrid) As Boolean
        Dim saveFile As New SaveFileDialog
        Dim flg As Boolean = False
        Dim br As Integer
        Dim pth As String = ""
        saveFile.Filter = "(*.xlsx)|*.xlsx|(*.xls)|*.xls"
        If (saveFile.ShowDialog = Windows.Forms.DialogResult.OK) Then
            pth = saveFile.FileName
            saveFile.Dispose()
        End If
        ' A cancelled dialog leaves pth empty, and Exit Function then returns the default False.
        If Trim(pth) = "" Then
            MsgBox("InValid File")
            Exit Function
        End If

        ' Snapshot taken before Excel is started, so the cleanup below can tell new processes from
        ' ones the user already had.
        Dim oldPrs As Process() = Process.GetProcessesByName("EXCEL")
        Dim xlApp As Object
        xlApp = StartExcel()
        If xlApp Is Nothing Then
            MsgBox("It appears that Excel is not installed on this machine. This " & "operation requires MS Excel to be installed on this " & "machine.", MsgBoxStyle.Critical)
        Else
            Dim l As Integer
            Dim x As Integer
            Dim z1 As Integer
            Dim z3 As Integer
            Dim z4 As Integer
            Dim v1 As Integer
            Dim f1 As String
            Dim f2 As String
            Dim co As Integer
            Dim co1 As Integer
            Dim i As String
            ' br is the first grid row to copy; 1 skips grid row 0, which is written as the header
            ' on every sheet instead.
            br = 1
            co = 0
            Try
                xlApp.Workbooks.Add()
                xlApp.SheetsInNewWorkbook = 1

' Re-entered whenever a sheet fills. Each pass adds a worksheet and selects "Sheet" & co, and
' every later cells call writes to whichever sheet is active.
Sp:
                co = co + 1
                xlApp.Worksheets.add()
                xlApp.Worksheets("Sheet" & co).Select()
                l = 1


                For z1 = 0 To Msf.Cols.Count - 1

                    ' Hidden or zero-width columns get the marker text instead of a caption and
                    ' are deleted only after merging. Until then Excel column l stays aligned with
                    ' grid column z1, since l = z1 + 1.
                    If Val(Msf.Cols(z1).Width) = 0 Or Not Msf.Cols(z1).Visible Then

                        xlApp.cells(1, l).value = "SKSKSKSK"
                    Else

                        xlApp.cells(1, l).value = Msf(0, z1)
                    End If
                    xlApp.cells(1, l).EntireRow.Font.Bold = True
                    xlApp.cells(1, l).interior.color = RGB(Val((Msf.GetCellStyle(0, z1).BackColor).R), Val((Msf.GetCellStyle(0, z1).BackColor).G), Val((Msf.GetCellStyle(0, z1).BackColor).B))
                    xlApp.cells(1, l).Borders.Weight = 2
                    xlApp.cells(1, l).font.size = Msf.GetCellStyleDisplay(0, z1).Font.Size
                    xlApp.cells(1, l).font.name = Msf.GetCellStyleDisplay(0, z1).Font.Name

                    l = l + 1
                Next

                l = 2

                x = 1
                l = 2

                For v1 = br To Msf.Rows.Count - 1
                    x = 1

                    For z1 = 0 To Msf.Cols.Count - 1

                        xlApp.cells(l, x).value = Msf(v1, z1) & ""

                        ' RGB(255,255,255) is 16777215, so white cells keep Excel's default fill
                        ' and every other display colour is copied.
                        If RGB(Val((Msf.GetCellStyleDisplay(v1, z1).BackColor).R), Val((Msf.GetCellStyleDisplay(v1, z1).BackColor).G), Val((Msf.GetCellStyleDisplay(v1, z1).BackColor).B)) <> "16777215" Then

                            xlApp.cells(l, x).interior.color = RGB(Val((Msf.GetCellStyleDisplay(v1, z1).BackColor).R), Val((Msf.GetCellStyleDisplay(v1, z1).BackColor).G), Val((Msf.GetCellStyleDisplay(v1, z1).BackColor).B))

                        Else
                        End If
                        x = x + 1

                    Next
                    ' Scrolls the grid along with the export.
                    Msf.TopRow = v1


                    l = l + 1
                    ' l is the next Excel row, so it reaches 60001 right after row 60000 is
                    ' written. Each sheet therefore holds the header plus 59999 grid rows, and br
                    ' = v1 + 1 resumes on the next sheet.
                    If l >= 60001 Then
                        br = v1 + 1
                        For l = 0 To Msf.Cols.Count - 1
                            xlApp.Columns(l + 1).AutoFit()
                        Next
                        GoTo Sp

                    End If

                Next

                For l = 0 To Msf.Cols.Count - 1

                    xlApp.Columns(l + 1).AutoFit()
                Next

                f1 = ""
                f2 = ""


                ' Vertical merging for columns with AllowMerging. z3 is the 1-based first row of
                ' the open run, and f1 is the previous row's trimmed text. For A, A, B in grid
                ' rows 0 to 2, z3 becomes 1, B differs at l = 2, and Excel rows 1 to 2 are merged.
                ' z3 then restarts at 3 for B.
                For v1 = 0 To Msf.Cols.Count - 1
                    If Msf.Cols(v1).AllowMerging Then

                        For l = 0 To Msf.Rows.Count - 1

                            If z3 = 0 Then
                                z3 = l + 1

                            ElseIf Trim(f1) <> Trim(Msf(l, v1) & "") And z3 > 0 Then
                                xlApp.Range(xlApp.Cells(z3, v1 + 1), xlApp.Cells(l, v1 + 1)).Merge()
                                xlApp.Cells(z3, v1 + 1).VerticalAlignment = -4108

                                z3 = 0

                            End If
                            f1 = Trim(Msf(l, v1) & "")
                            If z3 = 0 Then z3 = l + 1

                        Next
                        ' Closes the run still open at the last row. It merges only when the
                        ' second-to-last grid row matches the final text; in the A, A, B example B
                        ' stands alone, so no merge is made.
                        If z3 > 0 Then
                            If Msf.Rows.Count >= 2 AndAlso Trim(Msf(Msf.Rows.Count - 2, v1) & "") = Trim(f1) Then
                                xlApp.Range(xlApp.Cells(z3, v1 + 1), xlApp.Cells(Msf.Rows.Count, v1 + 1)).Merge()
                                xlApp.Cells(z3, v1 + 1).VerticalAlignment = -4108
                            End If

                        End If

                    End If
                    ' Run state is reset so no run carries into the next column.
                    f1 = ""
                    z3 = 0

                Next

                v1 = 0
                x = 0
3:

                ' Deleting shifts later columns left, so the scan restarts from column 1 after
                ' each deletion. x counts the deletions and is then turned into the number of
                ' remaining columns.
                For l = 0 To Msf.Cols.Count - 1
                    If Trim(xlApp.cells(1, l + 1).value & "") = "SKSKSKSK" Then
                        xlApp.Columns(l + 1).delete
                        x = x + 1
                        GoTo 3
                    End If
                Next l
                x = Msf.Cols.Count - x

                z3 = 0
                co1 = 0
                z4 = 0
                f1 = ""
                f2 = ""
                ' Horizontal merging for rows with AllowMerging over the remaining x columns, with
                ' Excel row l + 1 standing for grid row l. z3 is the first column of the open run,
                ' and a change of text merges up to the previous column.
                For l = 0 To Msf.Rows.Count - 1

                    For v1 = 1 To x

                        If Msf.Rows(l).AllowMerging And z3 = 0 Then
                            z3 = v1
                        Else
                            If Trim(xlApp.cells(l + 1, v1).value & "") = "SKSKSKSK" And z3 > 0 Then

                                xlApp.Range(xlApp.Cells(l + 1, z3), xlApp.Cells(l + 1, v1)).Merge()
                                xlApp.Cells(l + 1, z3).HorizontalAlignment = -4108

                                z3 = 0

                            Else
                                If Trim(f1) <> Trim(xlApp.Cells(l + 1, v1).value & "") And z3 > 0 Then

                                    xlApp.Range(xlApp.Cells(l + 1, z3), xlApp.Cells(l + 1, v1 - 1)).Merge()
                                    xlApp.Cells(l + 1, z3).HorizontalAlignment = -4108

                                    z3 = 0

                                Else
                                    ' A row that does not allow merging closes any run still open,
                                    ' including the current cell.
                                    If Not Msf.Rows(l).AllowMerging And z3 > 0 Then

                                        xlApp.Range(xlApp.Cells(l + 1, z3), xlApp.Cells(l + 1, v1)).Merge()
                                        xlApp.Cells(l + 1, z3).HorizontalAlignment = -4108

                                        z3 = 0

                                    End If
                                End If
                            End If
                        End If

                        f1 = Trim(xlApp.Cells(l + 1, v1).value & "")

                        If Msf.Rows(l).AllowMerging And z3 = 0 Then
                            z3 = v1
                        End If
                    Next

                    ' Merges the trailing run through column x when the second-to-last column
                    ' matches the last text.
                    If z3 > 0 Then
                        If x > 1 AndAlso Trim(xlApp.Cells(l + 1, x - 1).value & "") = Trim(f1) Then
                            xlApp.Range(xlApp.Cells(l + 1, z3), xlApp.Cells(l + 1, x)).Merge()
                            xlApp.Cells(l + 1, z3).HorizontalAlignment = -4108
                        End If
                    End If
                    f1 = ""
                    z3 = 0
                Next

                For l = 0 To x - 1
                    xlApp.Columns(l + 1).AutoFit()
                Next l

                i = pth
                ' 56 is Excel's xlExcel8, the format of an .xls file.
                If LCase(Path.GetExtension(i)) = ".xls" Then xlApp.ActiveCell.Worksheet.SaveAs(i, 56) Else xlApp.ActiveCell.Worksheet.SaveAs(i)

                ' The COM reference is released before the process cleanup below.
                Marshal.ReleaseComObject(xlApp)

                xlApp = Nothing

                flg = True
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' The EXCEL processes that were running before this method started are left alone.
            Dim prs As Process() = Process.GetProcessesByName("EXCEL")

            ' Only processes missing from the snapshot are killed, which ends the instance used
            ' for the export.
            For Each prs1 As Process In prs
                If Not Array.Exists(oldPrs, Function(o) o.Id = prs1.Id) Then prs1.Kill()
            Next
            ' After a failure no workbook is shown.
            If Not flg Then Return flg

            Dim ExcelApp As Object
            ' A fresh instance, separate from the one just killed, is left running and visible
            ' with the saved file.
            ExcelApp = StartExcel()
            If ExcelApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This " & "operation requires MS Excel to be installed on this " & "machine.", MsgBoxStyle.Critical)
            Else

                ' The saved file is reopened in a new visible instance.
                ExcelApp.Workbooks.Open(pth)
                ExcelApp.Visible = True

            End If

        End If


        Return flg

    End Function
    ' Excel is started late-bound. Where it is not installed CreateObject throws; Nothing is
    ' returned then, so that the caller shows its "Excel is not installed" message.
    Public Function StartExcel() As Object
        Try
            Return CreateObject("Excel.Application")
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Module
