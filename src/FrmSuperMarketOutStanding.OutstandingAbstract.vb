' Builds a pivot of outstanding balances in the MsfSpecial grid from the node-specific SKOUTSTANDV
' view in the report database. Each distinct Remark1 name gets a row, and each month in the data
' gets three columns: hidden month number, hidden year, and a visible "Mon-Year" header. Net
' amounts (receipts positive, issues negative) are placed by matching the header text and the
' name, then a Grand Total row and a Total column are appended. Two small handlers forward a label
' click to the view command and recolour the transaction combo on entry.
Imports System.Data.SqlClient
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Private Sub OutstandingAbstruct()
        Dim TSql As String = ""
        TSql = "select distinct isnull(Remark1,'') Name from  " & RepTranDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " with (nolock) group by isnull(remark1,'') Order by Name"
        Dim rs As SqlDataReader
        With MsfSpecial
            .Visible = True
            .Height = 380
            ' Row 0 is the header row; column 0 holds a hidden serial number and column 1 the
            ' name.
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 2
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "Name"
            .Cols(0).Visible = False
            .Cols(1).Width = 200
            rs = SKDATA(TSql, TranCon)
            Do While rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(rs("Name") & "")
            Loop
            rs.Close()
            ' Month columns, amounts and totals are only built when at least one name row was
            ' loaded.
            If .Rows.Count > 1 Then
                TSql = "select distinct CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) + '-' + cast(Year(RDate) as CHAR(4)) Name,month(RDate) Monts,Year(RDate) Years from  " & RepTranDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " with (nolock) group by month(RDate),year(RDate),CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) Order by Years,Monts "
                rs = SKDATA(TSql, TranCon)
                Do While rs.Read
                    ' Every month appends three columns in order, so the visible label always sits
                    ' two columns after its month number.
                    .Row = 0 : .Cols.Count = .Cols.Count + 1
                    .Col = .Cols.Count - 1 : .Cols(.Col).Visible = False
                    .Item(0, .Col) = Val(rs("Monts") & "")
                    .Cols.Count = .Cols.Count + 1 : .Col = .Cols.Count - 1 : .Cols(.Col).Visible = False
                    .Item(0, .Col) = Val(rs("Years") & "")
                    .Cols.Count = .Cols.Count + 1 : .Col = .Cols.Count - 1
                    .Item(0, .Col) = Trim(rs("Name") & "")
                Loop
                rs.Close()
                'Create Table for the Year
                Dim i, j As Integer : i = 0 : j = 0
                TSql = "select isnull(Remark1,'') Name,CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) + '-' + cast(Year(RDate) as CHAR(4)) Dates,sum(Case when RecIss='R' then Amount else -Amount end) Amount from  " & RepTranDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " group by isnull(remark1,''),CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) + '-' + cast(Year(RDate) as CHAR(4)),MONTH(RDate),YEAR(RDate) order by Name,Dates "
                rs = SKDATA(TSql, TranCon)
                Do While rs.Read
                    ' Amounts are placed by scanning every cell for a case-insensitive match of
                    ' header to Dates and column 1 to Name; matches add to the existing value, so
                    ' repeated rows accumulate.
                    For i = 1 To .Rows.Count - 1
                        For j = 1 To .Cols.Count - 1
                            If UCase(Trim(.Item(0, j) & "")) = UCase(Trim(rs("Dates") & "")) And UCase(Trim(.Item(i, 1) & "")) = UCase(Trim(rs("Name") & "")) Then
                                .Item(i, j) = Val(.Item(i, j) & "") + Val(rs("Amount") & "")
                            End If
                        Next
                    Next
                Loop
                rs.Close()
                'TOTAL SECTION
                .Cols.Count = .Cols.Count + 1
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(0, .Cols.Count - 1) = "Total"
                .Item(.Row, 1) = "Grand Total"
                ' The new row and column are left out of the scan, and only visible columns from 2
                ' onward are summed. For example, cells of 100 and -40 in one row give that row a
                ' Total of 60 and add 60 to the Grand Total corner.
                For i = 1 To .Rows.Count - 2
                    For j = 2 To .Cols.Count - 2
                        If .Cols(j).Visible = True Then
                            .Item(.Row, j) = Val(.Item(i, j) & "") + Val(.Item(.Row, j) & "")
                            .Item(i, .Cols.Count - 1) = Val(.Item(i, j) & "") + Val(.Item(i, .Cols.Count - 1) & "")
                            .Item(.Row, .Cols.Count - 1) = Val(.Item(i, j) & "") + Val(.Item(.Row, .Cols.Count - 1) & "")
                        End If
                    Next
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' This handler has no Handles clause; it passes CmdView as the sender to CmdView_Click.
    ''' </summary>
    Private Sub LblView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CmdView_Click(CmdView, e)
    End Sub
    Private Sub CboTranNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
