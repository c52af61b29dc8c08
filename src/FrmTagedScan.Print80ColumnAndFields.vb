' Partial form code with three jobs. It prints the rows of the MSF grid as a fixed-width stock
' report and sends it to the printer, and it shows the picture for the selected grid row. It also
' releases tagged items by clearing Transfered and TrayNo in both the Taged and TagStone tables,
' either in bulk by product and branch or one tag at a time from the MsfAdd grid. Combo boxes
' carry entries of the form "Name`Code", and the numeric code after the backtick is parsed with
' Val to build SQL filters. Enter and Leave handlers call BackColorSk with 1 and 0 to mark the
' focused field.
Partial Public Class FrmTagedScan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the report to StkReport.txt through file number 1, then runs a batch file that copies
    ''' it to the printer. The counter i tracks lines on the current page, so every separator and
    ''' data row that is printed must also increment it.
    ''' </summary>
    Private Sub P80col()
        Dim n As Integer
        Dim i As Integer
        Dim dTot As Double
        Dim dRs As String = ""
        Dim dLine As String = ""
        Dim dCut(10) As String
        Dim TotPcs As Double = 0
        Dim TotGrsWt As Double = 0
        Dim TotNetWt As Double = 0
        Dim LineCnt As Integer = 0
        Dim sno As Integer = 0
        Dim Txt As String = ""
        Txt = ""
        If RadioAll.Checked = True Then
            Txt = "ALL"
        ElseIf RadioScan.Checked = True Then
            Txt = "SCANED"
        ElseIf RadioWoScan.Checked = True Then
            Txt = "WITHOUT SCANED"
        Else
            Txt = "ALL"
        End If
        FileOpen(1, SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Call CompanyHead()
        TotPcs = 0
        TotGrsWt = 0
        TotNetWt = 0
        With MSF
            For n = 1 To .Rows.Count - 1
                ' After more than 56 lines, a form feed (Chr 12) ends the page and CompanyHead
                ' reprints the heading. Resetting i to 0 starts the count for the new page.
                If i > 56 Then
                    PrintLine(1, Chr(12))
                    Call CompanyHead()
                    i = 0
                End If
                ' Rows whose Sno is 1 get a rule above them, and rows whose Sno is 1 or 2 get a
                ' rule below. A row with Sno 1 is therefore boxed on both sides.
                If Val(.Item(n, "Sno")) = 1 Then
                    dLine = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, dLine)
                    i = i + 1
                End If
                ' LSet pads or truncates text to a fixed width and RSet right-aligns numbers, so
                ' the columns line up on a fixed-pitch printer. For example, Pieces "3" becomes
                ' "3.0" right-aligned in 10 characters.
                dCut(0) = LSet(Trim(.Item(n, "ProName") & ""), 22)
                dCut(1) = LSet(Trim(.Item(n, "SubProName") & ""), 30)
                dCut(2) = LSet(Trim(.Item(n, "PlusDate") & ""), 10)
                dCut(3) = LSet(Trim(.Item(n, "TagID") & ""), 15)
                dCut(4) = RSet(Format(Val(Trim(.Item(n, "Pieces") & "")), "0.0"), 10)
                dCut(5) = RSet(Format(Val(Trim(.Item(n, "GrsWeight") & "")), "0.000"), 14)
                dCut(6) = RSet(Format(Val(Trim(.Item(n, "NetWeight") & "")), "0.000"), 14)
                dCut(7) = RSet(Format(Val(Trim(.Item(n, "RateID") & "")), "0.000"), 14)
                PrintLine(1, dCut(0) & Space(1) & dCut(1) & Space(1) & dCut(2) & Space(1) & dCut(3) & Space(1) & dCut(4) & Space(1) & dCut(5) & Space(1) & dCut(6) & Space(1) & dCut(7))
                i = i + 1
                If Val(.Item(n, "Sno")) = 1 Or Val(.Item(n, "Sno")) = 2 Then
                    dLine = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, dLine)
                    i = i + 1
                End If
            Next
        End With
        ' The closing rule and form feed are written after the loop, so the last page is ejected
        ' even when the grid has no data rows.
        dLine = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, dLine)
        PrintLine(1, Chr(12))
        FileClose(1)
        ' The batch file is only created when it does not exist, so an existing StkReport.Bat is
        ' run as it stands. Its "type ... >Prn" line copies the text file to the DOS printer
        ' device.
        If Dir(SKCurDir & "\StkReport.Bat") = "" Then
            FileOpen(1, SKCurDir & "\StkReport.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\StkReport.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch file without waiting for it by default, so "Print Over" can
        ' appear before the printer has received the whole file.
        Shell("""" & SKCurDir & "\StkReport.Bat""")
        MsgBox("Print Over")
    End Sub

    ''' <summary>
    ''' Marks every typed character as handled, so key presses in the grid do nothing.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MSF.KeyPress
        e.Handled = True

    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.RowColChange
        Call Details()

    End Sub
    ''' <summary>
    ''' Shows the picture for the current MSF row, but only once DataFind is set. The default image
    ''' sksun.jpg is loaded first and replaced only when PictPath is non-blank and a file of that
    ''' name exists in the folder given in TxtPictPath.
    ''' </summary>
    Private Sub Details()
        Dim Path As String
        If DataFind = False Then Exit Sub
        With MSF
            Me.PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            Path = Trim((.Item(.Row, "PictPath") & ""))
            If Trim(Path) <> "" Then
                ' Dir$ returns an empty string when no matching file exists, and that case falls
                ' back to the default image.
                If Dir$(Trim(TxtPictPath.Text) & "\" & Trim(Path), FileAttribute.Normal) <> "" Then
                    Me.PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(Path))
                Else
                    Me.PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
            Else
                Me.PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Leave handlers pass 0 to BackColorSk, undoing the 1 passed by the matching Enter handlers.
    ''' </summary>
    Private Sub TxtTrayNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTrayNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTrayNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTrayNo.TextChanged

    End Sub

    Private Sub TxtStWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStWt.TextChanged

    End Sub

    Private Sub TxtTagNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged

    End Sub

    ''' <summary>
    ''' Bulk release. It clears Transfered and sets TrayNo to 0 on every Taged and TagStone row with
    ''' an empty IDate that matches the selected product, subgroup and branch.
    ''' </summary>
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        Dim Str As String
        ' For these company codes only, a password is asked for through the shared FrmMsgBox and
        ' compared case-insensitively with the TAGRELEASEPASSWORD parameter.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            MsgMessage = "Enter Password for Release"
            MsgTitle = "R.Prakash"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            ' FrmMsgBox is shared, so the password mask is removed after the dialog closes to keep
            ' later prompts readable.
            FrmMsgBox.TxtInput.PasswordChar = ""
            If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("TAGRELEASEPASSWORD", "PARAMTEXT")) Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
        End If
        Str = ""
        ' The code is taken from after the backtick. For "RING`12", InStr gives 5, Mid from 6
        ' yields "12", and Val gives 12. With no backtick, InStr is 0, Mid returns the whole text,
        ' and Val("RING") is 0, which is treated as no selection.
        If Val(Trim(Mid(CboProductSubGroup.Text, InStr(Trim(CboProductSubGroup.Text), "`") + 1))) > 0 Then
            Str = Str & " And Procode =" & Val(Trim(Mid(CboProductSubGroup.Text, InStr(Trim(CboProductSubGroup.Text), "`") + 1)))
        Else
            ' With no subgroup code, the release covers all products, so an extra confirmation is
            ' asked, with No as the default button.
            If MsgBox("ALL PRODUCT RELEASE MARK", vbQuestion + vbYesNo + vbDefaultButton2, "R.Prakash") = vbNo Then
                Exit Sub
            End If
        End If
        If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
            Str = Str & " And Subcode =" & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1)))
        End If
        ' A branch code is required, so a bulk release can never span all branches.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
            Str = Str & " And Branch =" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        Else
            MsgBox("Invalid Branch Selection")
            Exit Sub
        End If
        If MsgBox("Are You Confirm Release", vbYesNo + vbDefaultButton2, "R.Prakash") = vbYes Then
            If SKCREATE("Update Taged Set Transfered='',TrayNo=0 where isnull(IDate,'')='' " & Str, TranCon) = True Then
                ' TagStone is updated only after the Taged update reports success.
                If SKCREATE("Update TagStone Set Transfered='',TrayNo=0 where isnull(IDate,'')='' " & Str, TranCon) = True Then
                    MsgBox("Successfully Release")
                Else
                    MsgBox("Failed Kindly ReTry")
                End If
            End If
        Else
            MsgBox("Release Cancel")
        End If
    End Sub

    Private Sub CmdSave_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

    End Sub

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfAdd.Click

    End Sub

    Private Sub CboProductSubGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProductSubGroup.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Pressing Delete in MsfAdd releases the single tag in column 1 of the current row, using the
    ''' same two updates as the bulk release.
    ''' </summary>
    Private Sub MsfAdd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfAdd.KeyDown
        If e.KeyCode = Keys.Delete Then
            With MsfAdd
                If MsgBox("Are You Confirm Delete", vbYesNo + vbDefaultButton2, "R.Prakash") = vbYes Then
                    ' Single quotes in the tag id are doubled so the value stays inside its SQL
                    ' string literal.
                    If SKCREATE("Update Taged Set Transfered='',TrayNo=0 where isnull(IDate,'')='' and TagId='" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "' ", TranCon) = True Then
                        If SKCREATE("Update TagStone Set Transfered='',TrayNo=0 where isnull(IDate,'')='' and TagId='" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "' ", TranCon) = True Then
                            ' The row is removed only after both updates succeed, and Calc is then
                            ' rerun over the remaining rows.
                            MsfAdd.RemoveItem(.Row)
                            Call Calc()
                            Me.TxtTagNo.Focus()
                            ' Focus returns to TxtTagNo with all of its text selected, so the next
                            ' entry replaces the old tag number.
                            Me.TxtTagNo.SelectionStart = 0
                            Me.TxtTagNo.SelectionLength = Len(Me.TxtTagNo.Text)
                        Else
                            MsgBox("Failed Kindly ReTry")
                        End If
                    End If
                Else
                    MsgBox("Release Cancel")
                End If
            End With
        End If
    End Sub

    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProduct.SelectedIndexChanged

    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Enter handlers pass 1 to BackColorSk to mark the field that has focus.
    ''' </summary>
    Private Sub TxtPieces_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPieces_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPieces_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.TextChanged

    End Sub

    Private Sub TxtDiaPcs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiaPcs.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiaPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaPcs.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiaPcs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaPcs.TextChanged

    End Sub

    Private Sub TxtGrsWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGrsWt.TextChanged

    End Sub

    Private Sub TxtDiaWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaWt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiaWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaWt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStnPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStnPcs.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtStnPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStnPcs.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboProductGroup_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProductGroup.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter loads products into CboProductSubGroup, and F1 reloads the product group list itself.
    ''' In both cases the filter comes from the most specific selection.
    ''' </summary>
    Private Sub CboProductGroup_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductGroup.KeyDown
        Dim Str As String
        Dim StrD As String
        If e.KeyCode = Keys.Enter Then
            Str = ""
            ' Filter precedence is product group first, then stock group, then metal. A metal of
            ' "ALL" or an empty metal adds no filter, and a text without a backtick adds nothing
            ' either.
            If Trim(CboProductGroup.Text) <> "" Then
                If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                    Str = Str & " and ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & " "
                End If
            Else
                If Trim(CboStockGroup.Text) <> "" Then
                    If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                        ' The ProductGroup table is qualified with MAINDB here, so the subquery
                        ' reads it from that database.
                        Str = Str & " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ") "
                    End If
                ElseIf Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        ' Top 1 keeps the subquery to a single value if several metals share the
                        ' code.
                        Str = Str & " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(SKPickCode(cboMetal.Text), "'", "''") & "')))) "
                    End If
                End If
            End If

            ' FillComboBox returns the combo, which is assigned back. Focus then moves to the
            ' product list so the user can pick straight away.
            CboProductSubGroup = FillComboBox(CboProductSubGroup, "select ProName Name,Procode Code from Product where isnull(active,'')<>'N' " & Str & " order by Name", MainCon, "")
            CboProductSubGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            StrD = ""
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    StrD = StrD & " and StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & " "
                End If
            ElseIf Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    ' Same metal chain as the Enter branch, one level shorter, because it filters
                    ' stock groups instead of product groups.
                    StrD = StrD & " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(SKPickCode(cboMetal.Text), "'", "''") & "'))) "
                End If
            End If
            CboProductGroup = FillComboBox(CboProductGroup, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & StrD & " order by Name", MainCon, "")
            ' Sending F4 opens the dropdown of the freshly filled product group list.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductGroup.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub cboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        Call BackColorSk(sender, 1)
    End Sub

End Class
