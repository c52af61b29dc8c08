' Writes the rows of the Msf grid to StkReport.txt as a fixed-width text report with rule lines,
' page breaks and headings, then sends it to the printer through a batch file. Row separators
' depend on each row's Rno and Sno values, and a new page starts once the running line count
' passes 56. The remaining handlers form a keyboard path for the filter controls. Enter moves
' focus from branch to metal to from-date to to-date, and from the checkboxes to CmdView. F1
' reloads the branch or metal lists from the database, and entering or leaving a field switches
' its BackColorSk state between 1 and 0.
Partial Public Class FrmStockStatement
    Inherits System.Windows.Forms.Form

    Private Sub P80col()
        Dim StrLn As String = ""
        Dim StrLn1 As String = ""
        Dim StrLn2(20) As String
        Dim CanUpto As Double = 0
        Dim TotWt As Double = 0
        Dim TotPcs As Double = 0
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim SnoRno As String = ""
        ' OpenMode.Output recreates the file on every run. File number 1 stays open until the
        ' FileClose after the last form feed.
        FileOpen(1, SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        CompanyHead()
        CanUpto = 0
        TotWt = 0
        TotPcs = 0
        With Msf
            For I = 1 To .Rows.Count - 1
                ' J counts lines written on the current page since CompanyHead and is checked only
                ' before each row. A row can add up to three lines (rule, row, rule), so J can go
                ' from 56 to 59 before the next check starts a new page.
                If J > 56 Then '0 BASED IS SET
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    J = 0
                End If
                ' Both branches draw the same rule. A rule therefore goes above every row whose
                ' Sno is 1, whatever its Rno.
                If Val(.Item(I, "Rno")) = 1 And Val(.Item(I, "Sno")) = 1 Then
                    StrLn = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, StrLn)
                    J = J + 1
                ElseIf Val(.Item(I, "Sno")) = 1 Then
                    StrLn = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, StrLn)
                    J = J + 1
                End If

                ' Column 2 is left-justified to 26 characters, and columns 3 to 14 follow in
                ' groups of three of width 7, 10 and 10 with 1, 3 and 2 decimals. The last column
                ' is 11 wide. LSet and RSet cut a longer value to its width. A zero, empty or
                ' non-numeric cell prints as blanks, since Val gives 0. For example, 12.5 in
                ' column 4 becomes "    12.500".
                StrLn2(0) = LSet(.Item(I, 2) & "", 26)
                StrLn2(1) = RSet(IIf(Val(.Item(I, 3) & "") = 0, "", Format(Val(.Item(I, 3) & ""), "0.0")), 7)
                StrLn2(2) = RSet(IIf(Val(.Item(I, 4) & "") = 0, "", Format(Val(.Item(I, 4) & ""), "0.000")), 10)
                StrLn2(3) = RSet(IIf(Val(.Item(I, 5) & "") = 0, "", Format(Val(.Item(I, 5) & ""), "0.00")), 10)
                StrLn2(4) = RSet(IIf(Val(.Item(I, 6) & "") = 0, "", Format(Val(.Item(I, 6) & ""), "0.0")), 7)
                StrLn2(5) = RSet(IIf(Val(.Item(I, 7) & "") = 0, "", Format(Val(.Item(I, 7) & ""), "0.000")), 10)
                StrLn2(6) = RSet(IIf(Val(.Item(I, 8) & "") = 0, "", Format(Val(.Item(I, 8) & ""), "0.00")), 10)
                StrLn2(7) = RSet(IIf(Val(.Item(I, 9) & "") = 0, "", Format(Val(.Item(I, 9) & ""), "0.0")), 7)
                StrLn2(8) = RSet(IIf(Val(.Item(I, 10) & "") = 0, "", Format(Val(.Item(I, 10) & ""), "0.000")), 10)
                StrLn2(9) = RSet(IIf(Val(.Item(I, 11) & "") = 0, "", Format(Val(.Item(I, 11) & ""), "0.00")), 10)
                StrLn2(10) = RSet(IIf(Val(.Item(I, 12) & "") = 0, "", Format(Val(.Item(I, 12) & ""), "0.0")), 7)
                StrLn2(11) = RSet(IIf(Val(.Item(I, 13) & "") = 0, "", Format(Val(.Item(I, 13) & ""), "0.000")), 10)
                StrLn2(12) = RSet(IIf(Val(.Item(I, 14) & "") = 0, "", Format(Val(.Item(I, 14) & ""), "0.00")), 11)
                PrintLine(1, StrLn2(0) & Space(1) & StrLn2(1) & StrLn2(2) & StrLn2(3) & StrLn2(4) & StrLn2(5) & StrLn2(6) & StrLn2(7) & StrLn2(8) & StrLn2(9) & StrLn2(10) & StrLn2(11) & StrLn2(12))
                J = J + 1

                ' Rules after a row go below rows with Rno and Sno both 0, with both 1, or with
                ' Sno 2. A row with Rno 1 and Sno 1 is therefore boxed by rules above and below.
                If Val(.Item(I, "Rno")) = 0 And Val(.Item(I, "Sno")) = 0 Then
                    StrLn = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, StrLn)
                    J = J + 1
                ElseIf Val(.Item(I, "Sno")) = 1 And Val(.Item(I, "Rno")) = 1 Then
                    StrLn = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, StrLn)
                    J = J + 1
                ElseIf Val(.Item(I, "Sno")) = 2 Then
                    StrLn = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, StrLn)
                    J = J + 1
                End If
            Next I
        End With
        ' A closing rule and form feed end the last page, even when the grid has no data rows.
        StrLn = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, StrLn)
        PrintLine(1, Chr(12))
        FileClose(1)
        ' The batch file is written only when it is missing. An existing StkReport.Bat is reused
        ' as is, with the path it already holds.
        If Dir(SKCurDir & "\StkReport.Bat") = "" Then
            FileOpen(1, SKCurDir & "\StkReport.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' "type ... >Prn" copies the report text to the default printer device.
            PrintLine(1, "type """ & SKCurDir & "\StkReport.txt""" & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell does not wait by default, so "Print Over" can show before the batch file has
        ' finished.
        Shell("""" & SKCurDir & "\StkReport.Bat""")
        MsgBox("Print Over")
    End Sub
    ''' <summary>
    ''' Marking every key press handled keeps typed characters from being processed by the grid.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Msf.KeyPress
        e.Handled = True
    End Sub
    Private Sub cboMetal_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        ' Enter continues the focus chain to the from-date. F1 reloads the metal list with rows
        ' whose Active is not 'N', and a null Active counts as active.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal where isnull(Active,'')<>'N'", MainCon, "ALL")
        End If
    End Sub
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub cboMetal_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMetal.SelectedIndexChanged
    End Sub

    Private Sub PictPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictPrint.Click
        Call Prints()
    End Sub
    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click


    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub ChkProductGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProductGroup.CheckedChanged

    End Sub

    Private Sub ChkProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If

    End Sub

    Private Sub ChkSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If

    End Sub

    Private Sub ChkBrBi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBrBi.CheckedChanged

    End Sub

    Private Sub ChkBrBi_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkBrBi.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If

    End Sub
    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' F1 builds the branch query from the DEFAULTBRANCHCODE parameter. If Val of it is 0, all
        ' active branches are listed by name. Otherwise that branch gets Rno 1 and the rest Rno 2,
        ' so with a code of 5, branch 5 is listed first. Val keeps only a number in the spliced
        ' SQL.
        If e.KeyCode = Keys.Enter Then
            cboMetal.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranchTo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchTo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranchTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchTo.KeyDown
        ' Both branch fields pass focus on Enter to the metal field.
        If e.KeyCode = Keys.Enter Then
            cboMetal.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Every row gets the constant Rno 1, so ordering by rno leaves the row order to the
            ' database.
            CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by rno", MainCon, "")
        End If
    End Sub
    Private Sub CboBranchTo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchTo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
End Class
