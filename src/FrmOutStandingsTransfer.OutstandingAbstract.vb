' Builds a pivot of net outstanding amounts in MsfSpecial, with one row per distinct Remark1 name
' and one visible column per month-year of RDate, then adds a Total column and a Grand Total row.
' Three queries run in order against the SKOUTSTANDV table chosen by Node_ID: names, then months,
' then summed amounts, which are matched into cells by name and month label. Two small handlers
' forward a label click to CmdView_Click and restyle CboTranNo on focus.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Resources
Imports System.Data.SqlClient
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row 0 is the header, column 0 holds a hidden serial number, column 1 holds the name, and
    ''' month columns start at column 2.
    ''' </summary>
    Private Sub OutstandingAbstruct()
        Dim DbTran As SqlClient.SqlDataReader
        Dim Temp As String
        Dim I, J As Integer

        Temp = ""

        ' A null Remark1 becomes '', so unnamed entries still share one row.
        Temp = "select distinct isnull(Remark1,'') Name from  " & RepTranDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " with (nolock) group by isnull(remark1,'') Order by Name"
        With MsfSpecial
            .Visible = True
            .Height = 380
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 2

            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "Name"
            .Cols(0).Visible = False
            .Cols(1).Width = 200

            DbTran = SKDATA(Temp, TranCon)
            Do While DbTran.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Trim(DbTran("Name") & "")
            Loop

            ' Month columns and totals are built only when at least one name row exists.
            If .Rows.Count > 1 Then
                Temp = "select distinct CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) + '-' + cast(Year(RDate) as CHAR(4)) Name,month(RDate) Monts,Year(RDate) Years from  " & RepTranDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " with (nolock) group by month(RDate),year(RDate),CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) Order by Years,Monts "

                DbTran = SKDATA(Temp, TranCon)
                Do While DbTran.Read
                    .Row = 0
                    ' Each month adds three columns: hidden month number, hidden year, then the
                    ' visible "Mon-YYYY" label, so two months fill columns 2 to 7 with labels at 4
                    ' and 7.
                    .Cols.Count = .Cols.Count + 1
                    .Col = .Cols.Count - 1
                    .Cols(.Col).Visible = False
                    .Item(0, .Col) = Val(DbTran("Monts") & "")

                    .Cols.Count = .Cols.Count + 1
                    .Col = .Cols.Count - 1
                    .Cols(.Col).Visible = False
                    .Item(0, .Col) = Val(DbTran("Years") & "")

                    .Cols.Count = .Cols.Count + 1
                    .Col = .Cols.Count - 1
                    .Item(0, .Col) = Trim(DbTran("Name") & "")
                Loop

                I = 0 : J = 0
                ' RecIss 'R' adds and any other value subtracts, so R 100 with I 30 gives 70.
                Temp = "select isnull(Remark1,'') Name,CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) + '-' + cast(Year(RDate) as CHAR(4)) Dates,sum(Case when RecIss='R' then Amount else -Amount end) Amount from  " & RepTranDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " group by isnull(remark1,''),CONVERT(VARCHAR(3), DATENAME(MM, RDate), 100) + '-' + cast(Year(RDate) as CHAR(4)),MONTH(RDate),YEAR(RDate) order by Name,Dates "
                DbTran = SKDATA(Temp, TranCon)
                Do While DbTran.Read

                    For I = 1 To .Rows.Count - 1
                        For J = 1 To .Cols.Count - 1
                            ' Only visible label headers can equal the Dates text, because the
                            ' hidden headers hold bare numbers.
                            If UCase(Trim(.Item(0, J) & "")) = UCase(Trim(DbTran("Dates") & "")) And UCase(Trim(.Item(I, 1) & "")) = UCase(Trim(DbTran("Name") & "")) Then
                                ' Adding instead of assigning lets repeated matches accumulate.
                                .Item(I, J) = Val(.Item(I, J) & "") + Val(DbTran("Amount") & "")


                            End If
                        Next
                    Next


                Loop

                ' The Total column and Grand Total row are appended after filling, so the -2 loop
                ' bounds leave them out.
                .Cols.Count = .Cols.Count + 1
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(0, .Cols.Count - 1) = "Total"
                .Item(.Row, 1) = "Grand Total"
                For I = 1 To .Rows.Count - 2
                    For J = 2 To .Cols.Count - 2
                        ' Each visible cell adds to its column's grand total, its row's Total and
                        ' the corner total.
                        If .Cols(J).Visible = True Then
                            .Item(.Row, J) = Val(.Item(I, J) & "") + Val(.Item(.Row, J) & "")
                            .Item(I, .Cols.Count - 1) = Val(.Item(I, J) & "") + Val(.Item(I, .Cols.Count - 1) & "")
                            .Item(.Row, .Cols.Count - 1) = Val(.Item(I, J) & "") + Val(.Item(.Row, .Cols.Count - 1) & "")
                        End If
                    Next
                Next
            End If
        End With
    End Sub

    Private Sub LblView_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CmdView_Click(CmdView, e)
    End Sub

    Private Sub CboTranNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranNo.Enter
        BackColorSk(sender, 1)

    End Sub

End Class
