' Lists purchase entries in a date range in the DataProduct grid and lets the user mark one as
' deleted. Views copies matching dpurchase rows, with customer names, into a scratch table named
' SKWtCash plus Node_ID, then reads it back sorted and binds it to the grid. Both radio buttons
' call Views. The Delete key works only in modify mode, flags the current row and calls Views
' again.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmSmithConversion
    Inherits System.Windows.Forms.Form

    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged

    End Sub

    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        Views()
    End Sub
    Private Sub Views()
        ' This account code is left out of the listing by the query below.
        Dim TransferAccode As Double = Val(conset.SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))
        ' SELECT INTO creates SKWtCash plus Node_ID, so that table must be cleared first.
        conset.SKCLEAR("SKWtCash" & Node_ID, conset.TranCon)
        ' Keeps only rows that are not flagged De='Y', have AdjFlag 'A' and do not belong to the
        ' transfer account. Both dates are sent as dd/MMM/yyyy text.
        conset.SKCREATE("Select Convert(varchar,RDate,103) Dates,RecIssNo,C.CusName,RecIss,Amount,Weight,Rate,Remarks,RefNo,BillNo,BillDate,ChqNo,Chqdate,YearControl,D.ProjectCode,D.Branch,IssBranch,Node_ID,RecIssType,D.De,D.Cuscode,RDate" & _
                        "  into SKWtCash" + Node_ID + _
                        " from dpurchase d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode" & _
                        " where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & _
                        "' and isnull(d.de,'')<>'Y' and isnull(d.AdjFlag,'')='A' and d.cuscode not in(" & TransferAccode & ")", conset.TranCon)
        Dim DaRead As New SqlDataAdapter("select * from SKWtCash" + Node_ID + " order by YearControl,RefNo,RecIssNo", conset.TranCon)
        Dim dsRead As New DataSet
        DaRead.Fill(dsRead, "SKWtCash" + Node_ID)
        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .BackColor = Color.Yellow
            .ForeColor = Color.Red
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct
            ' Clearing the source first makes the grid build its columns again from the new table.
            .DataSource = Nothing
            .Visible = True
            .DataSource = dsRead.Tables("SKWtCash" + Node_ID)
            .Refresh()
            ' Widths follow the select order: Dates, RecIssNo, CusName, RecIss, Amount, Weight,
            ' Rate and Remarks.
            .Columns(0).Width = 75
            .Columns(1).Width = 75
            .Columns(2).Width = 250
            .Columns(3).Width = 50
            .Columns(4).Width = 100
            .Columns(5).Width = 100
            .Columns(6).Width = 100
            .Columns(7).Width = 100
            Dim I As Integer = 0
            ' RefNo and the later columns are hidden. They stay bound, so the delete handler can
            ' still read RefNo, YearControl and RDate by name.
            For I = 8 To .ColumnCount - 1
                .Columns(I).Visible = False
            Next
            .Focus()
        End With
    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged

    End Sub

    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        Views()

    End Sub

    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = Keys.Delete And RadioModify.Checked Then
            If MsgBox("Do You Confirm Delete", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                With DataProduct
                    ' Appending "" turns a DBNull value into an empty string before the
                    ' comparison.
                    If UCase(Trim(.Item("De", .CurrentRow.Index).Value & "")) = "Y" Then
                        MsgBox("Already Delete")
                        Exit Sub
                    End If

                    Dim flag As Boolean = False
                    ' Does not remove the row. It sets de='Y', clears Transfered, and records the
                    ' staff code, date and time. The time parts are not zero padded, so 9:05:03 is
                    ' stored as 9:5:3. The row is matched on RecIssNo, RefNo, YearControl and
                    ' RDate.
                    flag = SKCREATE("Update Dpurchase set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and RefNo=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and YearControl =" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & " and Rdate='" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "'", conset.TranCon)
                    If flag = True Then
                        MsgBox("Delete Over")
                    Else
                        MsgBox("Failure")
                    End If
                    ' The reload drops the flagged row, because Views filters out De='Y'.
                    Call Views()
                End With

            End If

        End If
    End Sub

    Private Sub CmdWtRateConversion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdWtRateConversion.Click


    End Sub

    Private Sub TxtRoundOff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRoundOff.Enter
        ' BackColorSk gets 1 when the box gains focus and 0 when it loses focus.
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRoundOff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRoundOff.KeyDown
        ' Key code 13 is Enter.
        If e.KeyCode = 13 Then
            Call calc()
        End If
    End Sub

    Private Sub TxtRoundOff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRoundOff.Leave
        Call BackColorSk(sender, 0)
    End Sub
End Class
