' Lets a user tick grouped pending other-issue rows, build a metal transfer grid with derived
' weights and values, and copy melting data into the next year's database. The MsfOI and MsfTaged
' key handlers flip or set the "Sele" column and then call Calc, so the selection and whatever
' Calc computes from it change together. F1 on MsfOI reloads that grid for the branch, metal and
' bill date on screen. In modify mode the reload also brings back rows already linked to the
' melting selected in MsfShow. Button2 asks for a password, then marks and re-inserts Melting and
' MeltingTrans rows in the next year's database inside one transaction.
Partial Public Class FrmSeperating
    Inherits System.Windows.Forms.Form

#Region "General Declaration"
#End Region

#Region "Controls Events"
    ''' <summary>
    ''' The F1 query takes its branch code from this combo's text, so every branch change runs cls.
    ''' </summary>
    Private Sub CboBranchS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchS.SelectedIndexChanged
        cls()
    End Sub
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' The typed password is trimmed, and both sides are upper-cased, so the match ignores
        ' case; the expected value is the MELTINGYEARENDPASSWORD parameter's PARAMTEXT.
        If UCase(Trim(InputBox("Enter the Password"))) = UCase(SKPARAMCONTROL("MELTINGYEARENDPASSWORD", "PARAMTEXT")) Then
            Dim ssql, ssql1, sTranDBNew As String
            Dim SkDataRs1 As SqlClient.SqlDataReader
            Dim SkDataCmd As SqlClient.SqlCommand
            Dim sqlConnection1 As New SqlClient.SqlConnection
            Dim sTran As SqlClient.SqlTransaction

            ' The new database name is next year's, e.g. "ABCDE1213" gives "ABCDE1314".
            sTranDBNew = NextYearTranDB()

            ' The target database is looked up in master's sysdatabases through MainCon, and the
            ' routine stops before touching any data if it is not found.
            If Not GetRecord("Select * from Master.Dbo.SysDatabases where name='" & Trim(sTranDBNew) & "'", MainCon) Then
                MsgBox("This " + sTranDBNew + " Not Exist")
                Exit Sub
            Else
                'Table Name And Columns Add
                ssql = FetchCol("Melting", "", TranCon, 1)
                ' Each column list is used both as the INSERT column list and as the SELECT list,
                ' so every copied value lands in the column of the same name.
                ssql1 = FetchCol("MeltingTrans", "", TranCon, 1)

                SkDataRs1 = SKDATA("Select * from BControl", TranCon)
                If Not SkDataRs1.IsClosed Then SkDataRs1.Close()

                'Begin the Transtion
                sqlConnection1 = Nothing
                sqlConnection1 = New SqlClient.SqlConnection(TranStr)
                sqlConnection1.Open()

                SkDataCmd = New SqlClient.SqlCommand("Select * from sysobjects", sqlConnection1)
                SkDataRs1 = SkDataCmd.ExecuteReader
                If Not SkDataRs1.IsClosed Then SkDataRs1.Close()
                ' The transaction belongs to the new connection, so the command must be given it
                ' before any statement below can run on that connection.
                sTran = sqlConnection1.BeginTransaction
                SkDataCmd.Transaction = sTran

                ' A failing statement jumps to ErrPart with Err.Description set; when all four
                ' succeed, control falls through to ErrPart with an empty description and takes
                ' the commit branch.
                On Error GoTo ErrPart

                ' In the next year's database, live Melting rows dated up to the financial year's
                ' end are marked deleted with reason DataImport; the insert that follows then adds
                ' every live row from this year's Melting.
                SkDataCmd.CommandText = "Update " & sTranDBNew & ".Dbo.Melting Set De='Y',DelReason='DataImport' where isnull(de,'')<>'Y' and RDate<='" & Format(MainForm.DtpFinancialYearToDate.Value, "dd/MMM/yyyy") & "' "
                SkDataCmd.ExecuteNonQuery()
                SkDataCmd.CommandText = "insert into " & sTranDBNew & ".dbo.Melting(" & ssql & ") select " & ssql & " from Melting where isnull(de,'')<>'Y'  "
                SkDataCmd.ExecuteNonQuery()

                ' MeltingTrans gets the same mark-then-insert step, in the same transaction, so
                ' both tables move together or not at all.
                SkDataCmd.CommandText = "Update " & sTranDBNew & ".Dbo.MeltingTrans Set De='Y',DelReason='DataImport' where isnull(de,'')<>'Y' and RDate<='" & Format(MainForm.DtpFinancialYearToDate.Value, "dd/MMM/yyyy") & "' "
                SkDataCmd.ExecuteNonQuery()
                SkDataCmd.CommandText = "insert into " & sTranDBNew & ".dbo.MeltingTrans(" & ssql1 & ") select " & ssql1 & " from MeltingTrans where isnull(de,'')<>'Y'  "
                SkDataCmd.ExecuteNonQuery()


ErrPart:
                ' An empty description means nothing failed; otherwise the rollback undoes the
                ' marks and inserts on both tables.
                If Trim(Err.Description) <> "" Then
                    sTran.Rollback()
                    sqlConnection1.Close()
                    MsgBox(Err.Description)
                    Exit Sub
                Else
                    sTran.Commit()
                    sqlConnection1.Close()
                    MsgBox("Process Over")
                End If
            End If
        Else
            MsgBox("Invalid Password")
            Exit Sub
        End If
    End Sub
    Private Sub TxtSeperated_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSeperated.TextChanged

    End Sub
    ''' <summary>
    ''' TxtTotalOI and TxtTotalOIAmount swallow both KeyDown and KeyPress, so the keyboard can never
    ''' change them.
    ''' </summary>
    Private Sub TxtTotalOI_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalOI.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtTotalOI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalOI.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtTotalOIAmount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalOIAmount.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtTotalOIAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalOIAmount.KeyPress
        e.Handled = True
    End Sub
    Private Sub MsfOI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfOI.KeyDown
        With MsfOI
            Dim i As Integer = 0
            ' Space toggles Sele on the current row; Ctrl+R clears it and Ctrl+A sets it on rows 1
            ' upward, leaving header row 0 alone; Modifiers must be exactly Control.
            If e.KeyCode = Keys.Space Then
                i = .Row
                If UCase(Trim(.Item(i, "Sele") & "")) = "Y" Then
                    .Item(i, "Sele") = ""
                Else
                    .Item(i, "Sele") = "Y"
                End If
                Calc()
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = ""
                Next
                Calc()
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = "Y"
                Next
                Calc()
            ElseIf e.KeyCode = Keys.F1 Then
                Dim sSql As String = ""
                With MsfOI
                    ' F1 clears the grid and rebinds it to a fresh query, so earlier ticks are
                    ' lost.
                    .Clear()
                    ' Lines are grouped per bill (SubCode, Branch, RefNo, BillNo, YearControl,
                    ' metal, RDate, RecIssNo), with pieces, weight and total summed; new
                    ' candidates get Sele '' and Rno1 1.
                    sSql = "select 0 Rno,'' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch,Sum(Total) Amount,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode) SubProName,1 Rno1 from OthIssue D "
                    sSql = sSql + " where isnull(BillType,'') in('OI') and reciss='I' and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
                    ' MelRefNo null or 0 limits the list to issue rows not yet tied to a melting;
                    ' the metal code comes from the name in CboMetal.
                    sSql = sSql + " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) and isnull(MelRefNo,0)=0  "

                    ' The branch code is the number after the first backtick, so "Main`3" gives 3;
                    ' with no backtick, InStr gives 0, Mid takes the whole text, and Val reads its
                    ' leading number.
                    sSql = sSql + " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & ""
                    sSql = sSql + " group by SubCode,Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo "

                    ' Modify mode adds the rows already linked to the MsfShow melting (MelNo from
                    ' BillNos, MelRefNo from RefNo), pre-ticked and with Rno1 0.
                    If RadioModify.Checked = True Then
                        sSql = sSql + " union all select 0 Rno,'Y' Sele,metal,convert(varchar,RDate,103) Dates,RDate,RecIssNo BillNos,sum(Pieces) Qty,sum(Weight) Weight,RefNo,BillNo,YearControl,Branch,Sum(Total) Amount,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.Subcode) SubProName,0 Rno1 from OthIssue D "
                        sSql = sSql + " where isnull(BillType,'') in('OI') and reciss='I' and ISNULL(de,'')<>'Y' and MelNo=@MelNo and MelRefNo=" & Val(Trim(MsfShow.Item(MsfShow.Row, "RefNo") & "") & "") & " "
                        sSql = sSql + " and Metal=@Metal "
                        sSql = sSql + " and Branch=" & Val(Trim(Mid(CboBranchS.Text, InStr(Trim(CboBranchS.Text), "`") + 1))) & ""
                        sSql = sSql + " group by SubCode,Branch,RefNo,BillNo,YearControl,metal,RDate,RecIssNo"
                    End If
                    ' This ORDER BY sorts the whole union, so the linked rows (Rno1 0) come before
                    ' the new candidates, each group by date and issue number.
                    sSql = sSql + " order by Rno1,RDate,RecIssNo"

                    Dim cnOthSearch As New SqlClient.SqlConnection
                    Dim daOthSearch As SqlClient.SqlDataAdapter
                    Dim dsOthSearch As DataSet
                    cnOthSearch.ConnectionString = TranStr
                    cnOthSearch.Open()
                    daOthSearch = New SqlClient.SqlDataAdapter(sSql, cnOthSearch)
                    daOthSearch.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
                    If RadioModify.Checked = True Then
                        daOthSearch.SelectCommand.Parameters.AddWithValue("@MelNo", Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""))
                        daOthSearch.SelectCommand.Parameters.AddWithValue("@Metal", Trim(MsfShow.Item(MsfShow.Row, "Metal") & ""))
                    End If
                    dsOthSearch = New DataSet
                    ' The table name carries Node_ID, and the DataSource is bound below by that
                    ' same name.
                    daOthSearch.Fill(dsOthSearch, "SKPurDetailsM" & Node_ID)
                    cnOthSearch.Close()
                    .DataSource = Nothing
                    .DataSource = dsOthSearch.Tables("SKPurDetailsM" & Node_ID)
                    ' Widths and hiding go by column position, so reordering the SELECT list
                    ' changes which field each setting hits.
                    .Cols(0).Width = 30
                    .Cols(1).Width = 30
                    .Cols(2).Visible = False
                    .Cols(3).Width = 75
                    .Cols(4).Visible = False
                    .Cols(5).Width = 65
                    .Cols(6).Visible = False
                    .Cols(7).Width = 90
                    .Cols(8).Visible = False
                    .Cols(9).Visible = False
                    .Cols(10).Visible = False
                    .Cols(11).Visible = False
                    .Cols(12).Width = 100
                    .Cols(13).Visible = False
                End With
            End If
        End With
    End Sub
    Private Sub MsfTaged_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTaged.EnterCell
        ' Calc runs on cell entry only while TagedViewTF is True.
        If TagedViewTF = True Then
            Calc()
        End If
    End Sub
    Private Sub MsfTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTaged.KeyDown
        With MsfTaged
            Dim i As Integer = 0
            If e.KeyCode = Keys.Space Then
                i = .Row
                If UCase(Trim(.Item(i, "Sele") & "")) = "Y" Then
                    .Item(i, "Sele") = ""
                Else
                    .Item(i, "Sele") = "Y"
                End If
                Calc()
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = ""
                Next
                Calc()
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For i = 1 To .Rows.Count - 1
                    .Item(i, "Sele") = "Y"
                Next
                Calc()
            ElseIf e.KeyCode = Keys.F3 Then
                .Rows.Add()
                .Row = .Rows.Count - 1
                .Col = 2
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                Calc()
            ElseIf e.KeyCode = Keys.Enter Then
                Calc()
                .Rows.Add()
                .Row = .Rows.Count - 1
                .Col = 2
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Then
                .Rows.Remove(.Row)
            End If
        End With
    End Sub
    Private Sub MsfTaged_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfTaged.MouseDoubleClick
        If MsfTaged.Col = 3 Then

        End If
    End Sub
    Private Sub TxtTagAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagAmount.TextChanged
    End Sub
    Private Sub MsfTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfTransfer.Click
    End Sub
    Private Sub MsfTransfer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTransfer.KeyDown
        With MsfTransfer
            If e.KeyCode = Keys.Enter Then
                If .Col = 10 Then
                    ' At column 10, Enter adds a row only from the last row whose column 6 is
                    ' above zero; otherwise the row is recomputed and the cursor goes back to
                    ' column 3.
                    If .Row = .Rows.Count - 1 And Val(.Item(.Row, 6) & "") > 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Row + 1
                        .Col = 1
                        .Focus()
                    Else
                        .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                        ' Column 4 is column 2 minus column 3, and column 6 is column 4 times
                        ' column 5 over 100: 10.000 and 0.500 give 9.500, and with 91.6 that gives
                        ' 8.702.
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 3) & ""), "0.000")
                        .Item(.Row, 6) = Format(Val(Val(.Item(.Row, 4) & "") * Val(.Item(.Row, 5) & "")) / 100, "0.000")
                        .Col = 3
                        .Focus()
                    End If
                Else
                    If .Col = 3 Then
                        .Item(.Row, 2) = Format(Val(.Item(.Row, 2) & ""), "0.000")
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 3) & ""), "0.000")
                        .Item(.Row, 6) = Format(Val(Val(.Item(.Row, 4) & "") * Val(.Item(.Row, 5) & "")) / 100, "0.000")
                        ' MetalCode is cleared first, so if no metal row matches, neither rate
                        ' branch below applies.
                        MetalCode = ""

                        Dim SkDataR As SqlClient.SqlDataReader
                        SkDataR = SKDATA("Select * from metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "'", MainCon)
                        If SkDataR.Read Then MetalCode = Trim(SkDataR("MetalCode") & "")

                        ' Column 10 is column 4 times the gold or silver server rate, rounded to a
                        ' whole number by "0": 9.500 at 5000 gives 47500; other codes leave it
                        ' unchanged.
                        If Trim(MetalCode) = "G" Then
                            .Item(.Row, 10) = Format(Val(.Item(.Row, 4) & "") * Val(ServerGRate), "0")
                        ElseIf Trim(MetalCode) = "S" Then
                            .Item(.Row, 10) = Format(Val(.Item(.Row, 4) & "") * Val(ServerSRate), "0")
                        End If

                        .Col = 8
                        .Focus()
                    Else
                        ' From column 8, Enter jumps to column 10; from any other column it moves
                        ' one column right.
                        If .Col = 8 Then
                            .Col = 10
                            .Focus()
                        Else
                            .Row = .Row

                            .Col = .Col + 1
                            .Focus()
                        End If
                    End If
                End If
                ' Calc runs after every Enter, whichever branch moved the cursor.
                Calc()
            ElseIf e.KeyCode = Keys.F3 Then
                ' F3 appends a row and moves to it without changing the column.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
            End If
        End With
    End Sub
    Private Sub MsfTransfer_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfTransfer.KeyPressEdit
        With MsfTransfer
            ' Typing is blocked in columns 4, 5 and 6, so their values change only through code,
            ' such as the recalculation above.
            If .Col > 3 And .Col < 7 Then
                e.Handled = True
            End If
        End With
    End Sub
#End Region
End Class
