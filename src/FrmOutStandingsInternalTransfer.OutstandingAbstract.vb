' Builds a pivot summary in the MsfSpecial grid from the per-node outstanding table: one row per
' Remark1 name, one visible column per month, and net amounts in the cells. Three queries run in
' order: names first, then months, then amounts. The amounts are placed by matching each result's
' name and month label against the row and header text already in the grid, so the earlier two
' passes must finish first. A Total column and a Grand Total row are added last.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub OutstandingAbstruct()
        Dim SSQL As String = ""
        Dim DrTemp As SqlDataReader
        Dim Row As Integer, Column As Integer

        SSQL = "select distinct isnull(Remark1,'') Name from  " & RepTranDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " with (nolock) group by isnull(remark1,'') Order by Name"
        With MsfSpecial
            .Visible = True
            .Height = 380
            ' Cutting the grid back to the header row lets each call rebuild the summary from
            ' scratch instead of appending to an older one.
            .Rows.Count = 1 : .Row = .Rows.Count - 1
            .Cols.Count = 2
            .Item(.Row, 0) = "Sno" : .Item(.Row, 1) = "Name"
            .Cols(0).Visible = False

            .Cols(1).Width = 200

            DrTemp = SKDATA(SSQL, TranCon)
            Do While DrTemp.Read
                With MsfSpecial
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' The hidden Sno cell holds the row's own index.
                    .Item(.Row, 0) = .Row
                    .Item(.Row, 1) = Trim(DrTemp.Item("Name") & "")
                End With
            Loop
            ' With no name rows, no month columns, amounts or totals are built, and only the
            ' header row stays.
            If .Rows.Count > 1 Then
                ' Each month adds three columns: a hidden month number, a hidden year and a
                ' visible label such as "Jan-2024". Ordering by year and then month keeps the
                ' labels in date order.
                SSQL = "select distinct CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) + '-' + cast(Year(RDate) as CHAR(4)) Name,month(RDate) Monts,Year(RDate) Years from  " & RepTranDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " with (nolock) group by month(RDate),year(RDate),CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) Order by Years,Monts "
                DrTemp = SKDATA(SSQL, TranCon)
                Do While DrTemp.Read
                    With MsfSpecial
                        .Row = 0
                        .Cols.Count = .Cols.Count + 1 : .Col = .Cols.Count - 1
                        .Cols(.Col).Visible = False
                        .Item(0, .Col) = Val(DrTemp.Item("Monts") & "")
                        .Cols.Count = .Cols.Count + 1 : .Col = .Cols.Count - 1
                        .Cols(.Col).Visible = False
                        .Item(0, .Col) = Val(DrTemp.Item("Years") & "")
                        .Cols.Count = .Cols.Count + 1 : .Col = .Cols.Count - 1
                        .Item(0, .Col) = Trim(DrTemp.Item("Name") & "")
                    End With
                Loop
                '***MSFSPECIAL VALUE INSERT
                Row = 0
                Column = 0
                ' The amount is netted per name and month. Example: receipts ('R') of 100 and any
                ' other RecIss of 30 give 70.
                SSQL = "select isnull(Remark1,'') Name,CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) + '-' + cast(Year(RDate) as CHAR(4)) Dates,sum(Case when RecIss='R' then Amount else -Amount end) Amount from  " & RepTranDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " group by isnull(remark1,''),CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) + '-' + cast(Year(RDate) as CHAR(4)),MONTH(RDate),YEAR(RDate) order by Name,Dates "
                DrTemp = SKDATA(SSQL, TranCon)
                Do While DrTemp.Read
                    ' Matching ignores case and surrounding spaces. The value is added to what the
                    ' cell already holds.
                    For Row = 1 To MsfSpecial.Rows.Count - 1
                        For Column = 1 To MsfSpecial.Cols.Count - 1
                            If UCase(Trim(MsfSpecial.Item(0, Column) & "")) = UCase(Trim(DrTemp.Item("Dates") & "")) And UCase(Trim(MsfSpecial.Item(Row, 1) & "")) = UCase(Trim(DrTemp.Item("Name") & "")) Then
                                MsfSpecial.Item(Row, Column) = Val(MsfSpecial.Item(Row, Column) & "") + Val(DrTemp.Item("Amount") & "")
                            End If
                        Next
                    Next
                Loop
                '***ROW TOTAL
                .Cols.Count = .Cols.Count + 1
                ' The Grand Total row exists before the summing loop, so that loop stops at
                ' Rows.Count - 2 to leave it out. Column Cols.Count - 1 is the Total column and is
                ' left out the same way.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(0, .Cols.Count - 1) = "Total"
                .Item(.Row, 1) = "Grand Total"
                For Row = 1 To MsfSpecial.Rows.Count - 2
                    For Column = 2 To .Cols.Count - 2
                        ' Hidden month and year columns hold plain numbers, so only the visible
                        ' month labels are summed.
                        If .Cols(Column).Visible = True Then
                            .Item(.Row, Column) = Val(MsfSpecial.Item(Row, Column) & "") + Val(MsfSpecial.Item(.Row, Column) & "")
                            .Item(Row, .Cols.Count - 1) = Val(MsfSpecial.Item(Row, Column) & "") + Val(MsfSpecial.Item(Row, .Cols.Count - 1) & "")
                            ' The corner cell collects every summed value. Example: cells 70 and
                            ' 30 give a grand total of 100.
                            .Item(.Row, .Cols.Count - 1) = Val(MsfSpecial.Item(Row, Column) & "") + Val(MsfSpecial.Item(.Row, .Cols.Count - 1) & "")
                        End If
                    Next
                Next
            End If

        End With
    End Sub
    ''' <summary>
    ''' A click on the label runs the same code as the View button.
    ''' </summary>
    Private Sub LblView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        CmdView_Click(CmdView, eventArgs)
    End Sub
    Private Sub CboTranNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboTranNo.Enter
        BackColorSk(eventSender, 1)
    End Sub
End Class
