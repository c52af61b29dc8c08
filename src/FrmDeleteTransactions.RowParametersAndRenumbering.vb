' Renumbers the serial numbers of the rows listed in the Msf grid, writing the same numbers into
' three databases under three separate transactions. ReSetNo asks for a start number and finds the
' branch's server and company code. It opens three connections, begins a transaction on each and
' touches BControl in all three. It then walks the grid, giving one number to each run of rows
' that share BillNo and RefNo, and writes it as SerNo into Collection, Sales and SalesStone.
' SetRowParameters binds each row's date and year, and RollbackIfOpen undoes all three
' transactions if any step fails.
Imports System.Data.SqlClient
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    Private Sub SetRowParameters(ByVal Cmd As SqlCommand, ByVal RDate As String, ByVal YearControl As String)
        Cmd.Parameters.Clear()
        Cmd.Parameters.AddWithValue("@RDate", RDate)
        Cmd.Parameters.AddWithValue("@YearControl", YearControl)
    End Sub

    Private Sub RollbackIfOpen(ByVal Tran As SqlTransaction)
        Try
            ' A SqlTransaction whose Connection is Nothing has already been committed or rolled
            ' back, so this skips it; errors are shown rather than rethrown so the caller still
            ' reaches the remaining rollbacks.
            If Tran IsNot Nothing AndAlso Tran.Connection IsNot Nothing Then Tran.Rollback()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ReSetNo()
        Dim ServerName As String
        Dim SqlTran As SqlTransaction
        Dim SqlHsnTran As SqlTransaction
        Dim SqlTrnTran As SqlTransaction
        Dim SqlCon As New SqlConnection
        Dim SqlTrnCon As New SqlConnection
        Dim SqlStCon As New SqlConnection
        Dim dRead1 As SqlDataReader
        Dim dRead2 As SqlDataReader
        Dim dRead3 As SqlDataReader
        Dim strCompDB As String = ""
        Dim strCompTransDB As String = ""

        Dim fn As Integer = 0
        Dim StartNo As Integer
        ServerName = ""

        ' Val turns a cancelled or non-numeric entry into 0, which the next check rejects.
        StartNo = Val(InputBox("Enter the Start No")) 'Get Start No

        If Val(StartNo) <= 0 Then Exit Sub

        Try

            ' The branch code is the number after the first backtick in the combo text, e.g.
            ' "North`12" gives InStr 6, Mid from 7, so BranchCode=12.
            dRead1 = SKDATA("Select * from .dbo.Branch with (nolock) where BranchCode=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", MainCon)
            If dRead1.Read = True Then
                strCompTransDB = Trim(dRead1!CompCode & "")
                ServerName = Trim(dRead1!ServerName & "")
            Else
                MsgBox("Invalid Comnpany")
                Exit Sub
            End If
            If Trim(strCompTransDB) = "" Then
                MsgBox("Transaction DataBase Not Found")
                Exit Sub
            End If
            ' Both database names are built from the branch's CompCode: one with MAIN appended,
            ' the other with the four characters of TRANDB that start at position 6.
            strCompDB = strCompTransDB & "MAIN"
            strCompTransDB = strCompTransDB & Mid(Trim(TRANDB), 6, 4)


            Dim strConStrings As String = ""
            strConStrings = TmpStrConnectionString
            ' The placeholder server entry is swapped for the branch's server and MAINDB for the
            ' branch transaction database, so SqlTrnCon reaches that branch's data.
            strConStrings = Replace(strConStrings, "=!=" & Trim(server), ServerName)
            strConStrings = Replace(strConStrings, Trim(MAINDB), Trim(strCompTransDB))

            SqlTrnCon = New SqlConnection(strConStrings)
            SqlStCon = New SqlConnection(TranStr)
            SqlCon = New SqlConnection(HeadTranStr)

            SqlCon.Open()
            SqlTrnCon.Open()
            SqlStCon.Open()
            Dim SCon As New SqlCommand("Select * from sysobjects where name='BControl'", SqlCon)
            ' Each reader is closed at once so its connection is free to run the later commands on
            ' the same SqlCommand.
            dRead1 = SCon.ExecuteReader
            If dRead1.IsClosed = False Then dRead1.Close()
            Dim STrnCon As New SqlCommand("select * from sysobjects where name='BControl'", SqlTrnCon)
            dRead2 = STrnCon.ExecuteReader
            If dRead2.IsClosed = False Then dRead2.Close()
            Dim SStCon As New SqlCommand("select * from sysobjects where name='BControl'", SqlStCon)
            dRead3 = SStCon.ExecuteReader
            If dRead3.IsClosed = False Then dRead3.Close()
            SCon.CommandTimeout = Val(SqlTimeOut)
            STrnCon.CommandTimeout = Val(SqlTimeOut)
            SStCon.CommandTimeout = Val(SqlTimeOut)
            ' Each connection gets its own transaction, and every command is bound to its
            ' connection's transaction before it runs.
            SqlTran = SqlCon.BeginTransaction
            SqlTrnTran = SqlTrnCon.BeginTransaction
            SqlHsnTran = SqlStCon.BeginTransaction

            SCon.Transaction = SqlTran
            STrnCon.Transaction = SqlTrnTran
            SStCon.Transaction = SqlHsnTran

            ' Set only once all three transactions exist, so the Catch block rolls back only when
            ' there is something to roll back.
            fn = 1

            ' The no-op update takes write locks on BControl in each database, and they are held
            ' until commit or rollback.
            SCon.CommandText = "Update BControl set Lok=Lok"
            SCon.ExecuteNonQuery()
            STrnCon.CommandText = "Update BControl set Lok=Lok"
            STrnCon.ExecuteNonQuery()
            SStCon.CommandText = "Update BControl set Lok=Lok"
            SStCon.ExecuteNonQuery()

            ' Lowered by one because the first row always differs from the empty BNo and
            ' increments it back to the entered value.
            StartNo -= 1

            Dim BNo As String = ""
            Dim BRefNo As Double = 0

            With Msf
                For I = 1 To .Rows.Count - 1
                    ' A new number starts only when BillNo (case-insensitive) or RefNo differs
                    ' from the previous row. With start 100, rows (A,1),(A,1),(B,1) get 100, 100,
                    ' 101.
                    If UCase(Trim(BNo)) <> UCase(Trim(.Item(I, "BillNo") & "")) Or Val(BRefNo) <> Val(Trim(.Item(I, "RefNo") & "")) Then
                        StartNo += 1
                        BNo = UCase(Trim(.Item(I, "BillNo") & ""))
                        BRefNo = Val(Trim(.Item(I, "RefNo") & ""))
                    End If
                    ' The grid date is passed as dd/MMM/yyyy text through @RDate, and the year
                    ' through @YearControl.
                    Dim RowDate As String = Format(.Item(I, "RDate"), "dd/MMM/yyyy")
                    Dim RowYear As String = Trim(.Item(I, "YearControl") & "")
                    SetRowParameters(SCon, RowDate, RowYear)
                    SetRowParameters(STrnCon, RowDate, RowYear)
                    SetRowParameters(SStCon, RowDate, RowYear)

                    ''Collection
                    SCon.CommandText = "UpDate Collection Set SerNo=" & StartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate=@RDate and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl "
                    SCon.ExecuteNonQuery()
                    ' Each table is updated with the same statement on all three connections,
                    ' matched by RecIssNo, RefNo, RDate, Branch and YearControl.
                    STrnCon.CommandText = "UpDate Collection Set SerNo=" & StartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate=@RDate and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl "
                    STrnCon.ExecuteNonQuery()
                    SStCon.CommandText = "UpDate Collection Set SerNo=" & StartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate=@RDate and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl "
                    SStCon.ExecuteNonQuery()

                    ''Sales
                    SCon.CommandText = "UpDate Sales Set SerNo=" & StartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate=@RDate and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl "
                    SCon.ExecuteNonQuery()
                    STrnCon.CommandText = "UpDate Sales Set SerNo=" & StartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate=@RDate and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl "
                    STrnCon.ExecuteNonQuery()
                    SStCon.CommandText = "UpDate Sales Set SerNo=" & StartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate=@RDate and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl "
                    SStCon.ExecuteNonQuery()

                    ''SalesStone
                    SCon.CommandText = "UpDate SalesStone Set SerNo=" & StartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate=@RDate and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl "
                    SCon.ExecuteNonQuery()
                    STrnCon.CommandText = "UpDate SalesStone Set SerNo=" & StartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate=@RDate and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl "
                    STrnCon.ExecuteNonQuery()
                    SStCon.CommandText = "UpDate SalesStone Set SerNo=" & StartNo & " where RecIssNo=" & Val(.Item(I, "RecIssNo") & "") & " and RefNo=" & Val(.Item(I, "RefNo") & "") & " and RDate=@RDate and Branch=" & Val(.Item(I, "Branch") & "") & " and YearControl=@YearControl "
                    SStCon.ExecuteNonQuery()
                Next
            End With
            ' After the loop StartNo holds the last number assigned, and it is stored as SalesNo
            ' in BControl of the branch transaction database.
            STrnCon.CommandText = "UpDate BControl Set SalesNo=" & StartNo & " "
            STrnCon.ExecuteNonQuery()

            SqlTrnTran.Commit()
            SqlTran.Commit()
            SqlHsnTran.Commit()

            MsgBox("Number ReSet Success")

        Catch ex As Exception
            Try
                ' When fn is still 0 the failure came before the transactions began, so only the
                ' message is shown.
                If fn > 0 Then

                    RollbackIfOpen(SqlTrnTran)
                    RollbackIfOpen(SqlTran)
                    RollbackIfOpen(SqlHsnTran)

                End If

                MsgBox(ex.Message)

            Catch ex1 As Exception
                MsgBox(Err.Description)
            End Try
        Finally
            ' Runs on success and on failure alike, releasing all three connections together with
            ' any transaction still open on them.
            SqlCon.Dispose()
            SqlTrnCon.Dispose()
            SqlStCon.Dispose()
        End Try
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every key press as handled keeps typed characters from reaching the grid.
        e.Handled = True
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the from-date moves focus to the to-date picker.
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
End Class
