' Lets the user look up past sales in a date range, tick the ones being returned and pass each
' ticked sale on to FillSR. cmdSR_Click fills the MsfSRDetails grid from the Sales table,
' MsfSRDetails_KeyDown ticks or unticks rows with Space and sends them on with Enter, and
' FillValidateSR re-reads each ticked row by Rno. For some compcode values, a long date span or a
' restricted product first needs the password kept under SALESRETURNOVERRIDEPASSWORD, entered
' through the shared FrmMsgBox dialog. Separately, DataView_RowEnter writes the entered row's keys
' to SupSalPrint.txt and then calls ViewShow.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub DataView_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataView.RowEnter
        With DataView
            ' The grid's last row never writes a file, and nothing is written while ViewShowTF is
            ' False.
            If e.RowIndex = .Rows.Count - 1 Then Exit Sub
            If ViewShowTF = False Then Exit Sub
            ' OpenMode.Output truncates the file, so each row entry leaves only that row's values;
            ' it is closed before ViewShow runs.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))

            ' Each label is padded so its colon lands in column 12, e.g. "RefNo" (5) plus 7
            ' spaces, or "YearControl" (11) plus 1. Val turns a blank or non-numeric cell into 0.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", e.RowIndex).Value))
            ' This label is filled from the grid's BillNo column.
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("BillNo", e.RowIndex).Value))
            PrintLine(1, "BillType" & Space(4) & ":I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", e.RowIndex).Value))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", e.RowIndex).Value, "dd/MMM/yyyy"))
            FileClose(1)
            ViewShow()
        End With
    End Sub

    ''' <summary>
    ''' Checks the date span and the password, then loads matching sales into MsfSRDetails and shows
    ''' it.
    ''' </summary>
    Private Sub cmdSR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSR.Click
        With MsfSRDetails
            ' The span counts both ends: from the 1st to the 7th is 6 + 1 = 7 days and passes,
            ' while the 1st to the 8th gives 8 and asks for the password.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                ' Writing the formatted date back drops the time of day, so both pickers hold
                ' midnight before the days are counted.
                DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
                DtpSRFrDate.Value = Format(DtpSRFrDate.Value, "dd/MMM/yyyy")
                If DateDiff(DateInterval.Day, DtpSRFrDate.Value, DtpBillDate.Value) + 1 > 7 Then
                    MsgMessage = "Enter the Password for Sales Return Days(" & DateDiff(DateInterval.Day, DtpSRFrDate.Value, DtpBillDate.Value) + 1 & ")"
                    MsgTitle = "A.Sample"
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    FrmMsgBox.ShowDialog()
                    ' The dialog is shared, so the mask is cleared again for its later callers.
                    FrmMsgBox.TxtInput.PasswordChar = ""
                    ' The typed text comes back in MsgReturn and is matched after Trim, ignoring
                    ' case.
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SALESRETURNOVERRIDEPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            End If
            .Visible = True : .Width = 1215 : .Height = 225
            Dim TranConn As New SqlConnection
            TranConn.ConnectionString = TranStr
            TranConn.Open()
            Dim Str As String = ""

            DtpSRFrDate.Enabled = True
            DtpSRToDate.Enabled = True

            ' Column order matters: columns 0 to 12 get widths below, and later ones are hidden
            ' but still read by name (Rno, Procode). The empty Sele column holds the "Y" tick.
            Str = "Select '' Sele,convert(varchar,RDate,103) Dates,(Select Top 1 CusName from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CusName,(Select Top 1 Cell from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CellNo,RecIssNo BillNo,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) ProductName,Pieces Qty,Weight,NetWeight,Rate,Amount,Tax,Total,BillNo BillNos,RDate,RefNo,YearControl,Branch,CashCounterCode,Rno,D.SalesMan,D.Procode From Sales D where isnull(de,'')<>'Y' and RecIss='I' and BillType in('SA','OD') and isnull(Adjt,'')<>'Y' "

            ' The bounds come from DtpSRFrDate and DtpSRToDate. The
            ' dd/MMM/yyyy text month keeps day and month order unambiguous.
            Str = Str & " and RDate Between '" & Format(DtpSRFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpSRToDate.Value, "dd/MMM/yyyy") & "' "

            If Trim(CboSubProduct.Text) <> "" Then
                ' The sub-product name goes in as a parameter, and TOP 1 picks a single code if
                ' the name repeats.
                Str = Str & " and D.SubCode=(select top 1 SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubProName=@SubProName) "
            End If

            Str = Str & " order by RDate Desc,RecIssNo Desc"

            Dim Da As SqlDataAdapter = New SqlDataAdapter(Str, TranConn)
            If Trim(CboSubProduct.Text) <> "" Then
                Da.SelectCommand.Parameters.AddWithValue("@SubProName", Trim(CboSubProduct.Text))
            End If
            Dim Ds As DataSet = New DataSet
            Da.Fill(Ds, "SKSREst" & Node_ID)
            ' The connection is closed once Fill has run, and the grid binds to the DataSet that
            ' was filled.
            TranConn.Dispose()
            ' Clearing DataSource first makes the grid rebind even when the same table name comes
            ' back.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSREst" & Node_ID)

            .Cols(0).Width = 40
            .Cols(1).Width = 80
            .Cols(2).Width = 250
            .Cols(3).Width = 100
            .Cols(4).Width = 75
            .Cols(5).Width = 200
            .Cols(6).Width = 50
            .Cols(7).Width = 60
            .Cols(8).Width = 60
            .Cols(9).Width = 60
            .Cols(10).Width = 75
            .Cols(11).Width = 60
            .Cols(12).Width = 75

            .Refresh() : .Focus()


            Dim J As Integer = 0
            ' Hides BillNos and every column after it.
            For J = 13 To .Cols.Count - 1
                .Cols(J).Visible = False
            Next J
            .Refresh() : .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Space ticks or unticks the current row, Enter sends the ticked rows to FillValidateSR and
    ''' hides the grid, and Escape just hides it.
    ''' </summary>
    Private Sub MsfSRDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSRDetails.KeyDown
        With MsfSRDetails
            If e.KeyCode = Keys.Space Then
                If UCase(Trim(.Item(.Row, 0) & "")) = "Y" Then
                    .Item(.Row, 0) = ""
                Else
                    ' This list has six codes, without SRRL0, which cmdSR_Click does check.
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        ' A row with Procode 24 is ticked only after a Yes and the right password.
                        ' No, or a wrong password, leaves it unticked.
                        If Val(Trim(.Item(.Row, "Procode") & "")) = 24 Then
                            If MsgBox(Trim(.Item(.Row, "ProductName") & "") & vbCrLf & "Not Allowed for Sales Return." & vbCrLf & "Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "A.Sample") = MsgBoxResult.Yes Then
                                MsgMessage = "Enter Password for " & Trim(.Item(.Row, "ProductName") & "") & " Sales Return"
                                MsgTitle = "A.Sample"
                                FrmMsgBox.TxtInput.PasswordChar = "*"
                                FrmMsgBox.TxtInput.Text = ""
                                MsgShow = "3"
                                FrmMsgBox.ShowDialog()
                                FrmMsgBox.TxtInput.PasswordChar = ""
                                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SALESRETURNOVERRIDEPASSWORD", "PARAMTEXT")) Then
                                    MsgBox("Invalid Password")
                                    Exit Sub
                                End If
                            Else
                                Exit Sub
                            End If
                        End If
                    End If

                    .Item(.Row, 0) = "Y"
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                FillValidateSR()
                .Visible = False
            ElseIf e.KeyCode = Keys.Escape Then
                .Visible = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sets .Row to each ticked row before FillSR is called, so the grid's current row is that sale
    ''' while FillSR runs. If a ticked Rno is not found in Sales, the loop stops with a message, and
    ''' rows already passed to FillSR stay filled.
    ''' </summary>
    Private Sub FillValidateSR()
        Dim I As Integer
        With MsfSRDetails
            For I = 0 To .Rows.Count - 1
                If UCase(Trim(.Item(I, "Sele") & "")) = "Y" Then
                    .Row = I
                    Dim RdReader As SqlDataReader = SKDATA("Select * from Sales where Rno=" & Val(.Item(.Row, "Rno") & ""), TranCon)
                    If RdReader.Read Then
                        FillSR()
                    Else
                        MsgBox("Invalid Data")
                        Exit Sub
                    End If
                End If
            Next
        End With
    End Sub

End Class
