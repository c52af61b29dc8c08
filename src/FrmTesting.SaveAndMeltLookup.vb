' Loads and saves a testing entry for a melting lot. Enter in TxtMeltingNo fills MsfMeltNo through
' FillMeltNo. Enter on a listed lot checks it with ChkDatas, then moves to the Msf entry grid.
' Save reads the picked lot from MsfMeltNo, and in modify mode it reads the saved entry from
' MsfShow, so those grids' current rows must still point at the chosen records. After a successful
' save, RadioNew_Click resets the form for the next entry.
Imports System.Data.SqlClient
Partial Public Class FrmTesting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the testing (assay) of the chosen melting lot: one Testing row per grid line with a
    ''' testing weight, written as FillDatas and the Show list read them back (EntryPoint TESTING,
    ''' BillNo = the melting bill, Sett* = this testing entry). A new entry takes the next
    ''' BControl.TestingNo and RefNo; a modification soft-deletes the entry's rows and writes them
    ''' again under the same numbers. All in one transaction, the way the melting screen saves.
    ''' </summary>
    Private Sub Save()
        ' Show mode only browses, so nothing is written.
        If RadioShow.Checked = True Then Exit Sub
        Dim K As Integer, ErrHandle As Integer = 0, RefNo As Double = 1, YearControl As String = ""
        ' A user code of zero means no one is logged in, and the save stops before any database
        ' work.
        If Val(MainForm.lblUserCode.Text) = 0 Then MsgBox("Invalid User Please Login In Estimate Menu") : Exit Sub
        ' Reformatting drops the time part, so the future-date check below compares dates only.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        If CDate(DtpBillDate.Value) > CDate(MainForm.DtpServerDate.Value) Then MsgBox("Not Accept Future Date") : Exit Sub
        If RadioNew.Checked = True Then
            If MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Smith") = MsgBoxResult.No Then MsgBox("No Record Save", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Smith") : Exit Sub
        ElseIf RadioModify.Checked = True Then
            If MsgBox("Do You Want Modify Changes", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Smith") = MsgBoxResult.No Then MsgBox("No Record Changes", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Smith") : Exit Sub
        Else
            Exit Sub
        End If
        Dim Sqlcon As New SqlConnection(TranStr), Sqlcmd As SqlCommand, Reader As SqlDataReader, SqlTran As SqlTransaction = Nothing
        Try
            Sqlcon.Open()
            Sqlcmd = New SqlCommand("select * from Bcontrol", Sqlcon)
            Reader = Sqlcmd.ExecuteReader()
            ' The number shown on screen is worked out again from BControl here, so the saved
            ' number can differ from the one RadioNew_Click displayed.
            TxtRecIssNo.Text = 0
            If Reader.Read Then
                If Reader("TestingNo") IsNot DBNull.Value Then TxtRecIssNo.Text = Val(Reader("TestingNo"))
                If Reader("RefNo") IsNot DBNull.Value Then RefNo = Val(Reader("RefNo"))
                YearControl = Trim(Reader("YearControl") & "")
            End If
            Reader.Close()
            SqlTran = Sqlcon.BeginTransaction
            ' ErrHandle becomes 1 only once a transaction exists. A failure while reading BControl
            ' therefore skips the rollback, which would otherwise run on Nothing.
            ErrHandle = 1
            Sqlcmd.Transaction = SqlTran
            Dim SettBillNo As String
            If RadioNew.Checked Then
                Do
                    ' This starts at the stored TestingNo plus one and skips any number already
                    ' used by a TESTING row, deleted rows included. For example, with 40 stored
                    ' and 41 taken, the entry gets 42.
                    TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
                    Sqlcmd.CommandText = "Select count(*) from Testing where SettRecIssNo=@RecIssNo and EntryPoint='TESTING'"
                    Sqlcmd.Parameters.Clear()
                    Sqlcmd.Parameters.AddWithValue("@RecIssNo", Val(TxtRecIssNo.Text))
                Loop While CInt(Sqlcmd.ExecuteScalar()) > 0
                RefNo = RefNo + 1
                Sqlcmd.CommandText = "update Bcontrol set TestingNo=@RecIssNo,RefNo=@RefNo"
                ' @RecIssNo still holds the last number checked by the loop, so the update stores
                ' the number actually used.
                Sqlcmd.Parameters.AddWithValue("@RefNo", RefNo)
                Sqlcmd.ExecuteNonQuery()
                Sqlcmd.Parameters.Clear()
                ' The parts are "TS", the cash-counter code after the backtick, the entry number,
                ' "-", YearControl and the branch code. For example, "Desk`C1", 42, "Y1" and
                ' "Main`3" give "TSC142-Y13".
                SettBillNo = "TS" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(TxtRecIssNo.Text) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            Else
                ' This writes the same values back, so BControl is still updated inside the
                ' transaction while the numbers stay unchanged.
                Sqlcmd.CommandText = "update Bcontrol set TestingNo=TestingNo,RefNo=RefNo"
                Sqlcmd.ExecuteNonQuery()
                ' These column names come from the aliases in RadioShow_Click's query, so renaming
                ' an alias there breaks this read.
                SettBillNo = Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")
                RefNo = Val(MsfShow.Item(MsfShow.Row, "RefNo") & "")
                TxtRecIssNo.Text = Val(MsfShow.Item(MsfShow.Row, "BillNo") & "")
                YearControl = Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "")
                ' Only live rows of this entry are marked deleted. Because the Show list leaves
                ' out de='Y' rows, only the rows rewritten below appear afterwards.
                Sqlcmd.CommandText = "update Testing set de='Y',DelReason='EDIT',Transfered='',DeDated=@Dated,DeTime=@Time,DeStaff=@Staff where SettBillNo=@SettBillNo and SettRefNo=@RefNo and SettRecIssNo=@RecIssNo and isnull(de,'')<>'Y' and EntryPoint='TESTING'"
                Sqlcmd.Parameters.AddWithValue("@SettBillNo", SettBillNo)
                Sqlcmd.Parameters.AddWithValue("@Dated", Now.ToString("dd/MMM/yyyy"))
                ' The parts are not zero-padded, so 9:05:03 is stored as 9:5:3.
                Sqlcmd.Parameters.AddWithValue("@Time", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
                Sqlcmd.Parameters.AddWithValue("@Staff", Val(MainForm.lblUserCode.Text))
                Sqlcmd.Parameters.AddWithValue("@RefNo", RefNo)
                Sqlcmd.Parameters.AddWithValue("@RecIssNo", Val(TxtRecIssNo.Text))
                Sqlcmd.ExecuteNonQuery()
                Sqlcmd.Parameters.Clear()
            End If
            With Msf
                ' Row 0 is the header. Lines with no positive TestingWt are skipped, so blank rows
                ' never reach the table.
                For K = 1 To .Rows.Count - 1
                    If Val(.Item(K, 2) & "") > 0 Then
                        Dim Branch As Integer = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                        ' BillNo, RecIssNo and RefNo tie each row to the melting lot. The Sett*
                        ' fields identify this testing entry, and CusCode takes the hidden LabCode
                        ' column 14.
                        SKInsertRow(Sqlcmd, "Testing", New Dictionary(Of String, Object) From {{"BillNo", Trim(MsfMeltNo.Item(MsfMeltNo.Row, "BillNo") & "")}, {"RecIssNo", Val(TxtMeltingNo.Text)},
                            {"RefNo", Val(MsfMeltNo.Item(MsfMeltNo.Row, "RefNo") & "")}, {"EntryPoint", "TESTING"}, {"SettBillNo", SettBillNo}, {"SettRecIssNo", Val(TxtRecIssNo.Text)}, {"SettRefNo", RefNo},
                            {"SettYearControl", YearControl}, {"SettBranch", Branch}, {"Branch", Branch}, {"RDate", Format(DtpBillDate.Value, "dd/MMM/yyyy")}, {"Metal", MetalCode & ""},
                            {"CusCode", Val(.Item(K, 14) & "")}, {"Weight", Val(Format(Val(.Item(K, 2) & ""), "0.000"))}, {"NetWeight", Val(Format(Val(.Item(K, 4) & ""), "0.000"))},
                            {"RtPureWt", Val(Format(Val(.Item(K, 7) & ""), "0.000"))}, {"Purity", Val(Format(Val(.Item(K, 9) & ""), "0.000"))}, {"CertificateNo", Trim(.Item(K, 10) & "")},
                            {"Amount", Val(Format(Val(.Item(K, 11) & ""), "0.00"))}, {"Procode", Val(.Item(K, 12) & "")}, {"SubCode", Val(.Item(K, 13) & "")}, {"Transfered", ""}, {"de", "N"}})
                    End If
                Next
            End With
            SqlTran.Commit()
        Catch ex As Exception
            ' The rollback undoes the number update, the soft delete and any rows already
            ' inserted, so none of them stay partly applied.
            If ErrHandle = 1 Then SqlTran.Rollback()
            MsgBox(ex.Message)
            ' Leaving here skips the success message and the reset, but Finally still closes the
            ' connection.
            Exit Sub
        Finally
            Sqlcon.Close()
        End Try
        If RadioNew.Checked = True Then
            MsgBox("Saved")
        Else
            MsgBox("Modify Success")
        End If
        RadioNew.Focus()
        ' The form is reset to a fresh new entry after a modify as well as after a new save.
        Call RadioNew_Click(RadioNew, SKClick)
    End Sub
    ''' <summary>
    ''' The melting lots of the chosen metal that are not tested yet (the lots ChkDatas accepts for a
    ''' new entry), listed in MsfMeltNo to pick from.
    ''' </summary>
    Private Sub FillMeltNo()
        Dim SSQL As String
        MsfMeltNo.Visible = True
        SSQL = "select RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,Sum(Weight) Weight,RefNo,BillNo,YearControl,Branch from Melting "
        ' A lot qualifies if it is a live MT melting entry dated on or before the bill date and
        ' has no SettRefNo. Its BillNo must also have no live Testing row, which keeps a lot from
        ' being tested twice.
        SSQL = SSQL & " where entrypoint in('MELTING') and flag='MT' and BType='MT' and ISNULL(de,'')<>'Y' and RDate <=@RDate and isnull(SettRefNo,0)=0 "
        SSQL = SSQL & " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) and BillNo not in(select billno from Testing where isnull(de,'')<>'Y') "
        ' Grouping gives one line per lot, with Weight summed over its rows.
        SSQL = SSQL & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch order by RDate,MeltingNo"
        Dim Con As New SqlConnection(TranStr)
        Con.Open()
        Dim DA As New SqlDataAdapter(SSQL, Con)
        DA.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
        DA.SelectCommand.Parameters.AddWithValue("@RDate", Format(DtpBillDate.Value, "dd/MMM/yyyy"))
        Dim DS As New DataSet
        DA.Fill(DS, "SKSeper" & Node_ID)
        With MsfMeltNo
            .DataSource = Nothing
            .DataSource = DS.Tables("SKSeper" & Node_ID)
            .Cols(0).Width = 75
            .Cols(1).Width = 80
            ' Only MeltingNo, Dates and Weight are visible. The hidden RefNo and BillNo are still
            ' read by Save.
            .Cols(2).Visible = False
            .Cols(3).Width = 75
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
        End With
        Con.Close()
    End Sub

    Private Sub TxtMeltingNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMeltingNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The list is rebuilt only when the box is blank or the list is hidden. Otherwise
            ' Enter just moves into the list already shown.
            If Trim(TxtMeltingNo.Text) = "" Or MsfMeltNo.Visible = False Then FillMeltNo()
            MsfMeltNo.Focus()
        End If
    End Sub

    Private Sub MsfMeltNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfMeltNo.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfMeltNo.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' Row 0 is the header, so Enter there picks nothing.
            If MsfMeltNo.Row < 1 Then Exit Sub
            TxtMeltingNo.Text = Val(MsfMeltNo.Item(MsfMeltNo.Row, "MeltingNo") & "")
            ' When ChkDatas rejects the lot, the list stays open and focus goes back to the text
            ' box.
            If ChkDatas() = False Then
                MsgBox("Invalid Melting No")
                TxtMeltingNo.Focus()
                Exit Sub
            End If
            MsfMeltNo.Visible = False
            Msf.Focus()
        End If
    End Sub
    ' Modify lists the saved entries to pick one from, as Show does.
    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        RadioShow_Click(sender, e)
    End Sub

    Private Sub MsfShow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfShow.KeyPress
        ' Every typed character is swallowed, so the Show list cannot be edited from the keyboard.
        e.Handled = True
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Each tick shows the current local time in long format.
        TxtEstTime.Text = Date.Now.ToLongTimeString
    End Sub
End Class
