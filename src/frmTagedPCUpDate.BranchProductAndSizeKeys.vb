' Keyboard handlers for the branch, product, sub-product and size combo boxes of the tag update
' form drive data entry from one field to the next. Enter checks that a field is filled and moves
' focus on. F1, F2 and F3 reload a combo's choices with SQL against MainCon, some of them only
' after the edit password is entered in the shared FrmMsgBox dialog. Every code is read from the
' combo text after its backtick, so the Name`Code layout produced by the fill helpers must be
' kept.
Imports System.Data.SqlClient
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter requires a branch and then jumps to the sub-product combo. F3 lists every active
    ''' branch once the password is accepted, and F1 lists a narrower or reordered set.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) = "" Then
                MsgBox("Fill Branch")
                Exit Sub
            End If
            CboSubProName.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            ' Password prompt: the dialog's input is masked, then unmasked again after ShowDialog
            ' so later prompts through the same FrmMsgBox show plain text. MsgReturn is compared
            ' case-insensitively and after trimming with the EDITPASSWORD parameter, and a
            ' mismatch ends the handler before any list is reloaded.
            MsgMessage = "Enter Password"
            MsgTitle = "T.Admin"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
            Else
                MsgBox("Invalid Password")
                Exit Sub
            End If
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by rno", MainCon, "")
        ElseIf e.KeyCode = Keys.F1 Then
            ' These four company codes may only pick branch code 1.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode=1 order by rno", MainCon, "")
            Else
                ' With DEFAULTBRANCHCODE at 0, active branches are listed by name. Otherwise that
                ' branch gets Rno 1 and the rest Rno 2, so with a value of 5, branch 5 is listed
                ' first and the others follow.
                CboBranch = FillComboBox(CboBranch, CStr(IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno")), MainCon, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sending F4 drops the combo's list open as soon as focus arrives.
    ''' </summary>
    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
    Private Sub CboProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        Dim Reader As SqlDataReader

        If e.KeyCode = Keys.Enter Then
            If Trim(CboProName.Text) = "" Then
                MsgBox("Fill ProName")
                Exit Sub
            End If
            ' The counter code is the text after the backtick. For "GOLD`12", InStr finds the
            ' backtick at 5, Mid from 6 gives "12", and Val gives 12. Text without a backtick
            ' makes InStr return 0, so Mid returns the whole text and Val of a name is 0, which
            ' skips this check.
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                ' Looks for an active product with this code that belongs to the chosen counter.
                Reader = SKDATA("select * from Product where isnull(active,'')<>'N' and isnull(PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " and Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & "", MainCon)
                If Reader.Read = False Then
                    ' When no row matches, the user must confirm the mismatch. No is the default
                    ' button, and answering No sends focus back to the product combo.
                    If MsgBox("Product and Counter MisMatch Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Admin") = vbNo Then
                        CboProName.Focus()
                        Exit Sub
                    End If
                End If
            End If
            ' The sub-product choices are limited to the chosen product before focus moves on.
            CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " order by SubProName", MainCon, "")
            CboSubProName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists only the counter's products when a counter code is present, else all active
            ' products.
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and isnull(PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "", MainCon, "", 1)
            Else
                CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' ", MainCon, "", 1)
            End If
        End If
    End Sub
    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
    ''' <summary>
    ''' Enter on a sub-product makes the product combo follow it. F1, F2 and F3 reload the
    ''' sub-product list with different filters.
    ''' </summary>
    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        Dim Reader As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSubProName.Text) = "" Then
                MsgBox("Fill SubProName")
                Exit Sub
            End If
            ' The subproduct row is read by code to get its pieces and parent product.
            Reader = SKDATA("select * from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & "", MainCon)
            If Reader.Read = True Then
                ' Pieces are copied into TxtPcs only when EntMode is 1.
                If EntMode = 1 Then
                    TxtPcs.Text = Val(Reader.Item("pieces") & "")
                End If
                ' The product combo is refilled with just the owning product and that item is
                ' selected, so the product code parsed later matches this sub-product.
                CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and ProCode=" & Val(Reader.Item("ProCode") & "") & "", MainCon, "", 1)
                If CboProName.Items.Count > 0 Then CboProName.Text = CboProName.Items(0)
            End If
            If CboSize.Items.Count < 0 Then
                CboSize = FillComboBoxNormal(CboSize, "select SizeName Name from SizeMaster where isnull(active,'')<>'N' and isnull(SizeCode,0) in(Select SizeCode from LinkSize where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " union Select SizeCode from SizeMaster where isnull(Active,'')<>'N' and Isnull(SizeName,'')='NONE') order by SizeName", MainCon, "")
                If CboSize.Items.Count = 1 Then
                    CboSize.Text = CboSize.Items(0)
                End If
            End If
            CboSize.Focus()
        ElseIf e.KeyCode = Keys.F3 Then
            MsgMessage = "Enter Password"
            MsgTitle = "T.Admin"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
                Else
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            Else
                If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
                Else
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
            ' Yes filters sub-products by metal and No lists every active sub-product. In EntMode
            ' 1 the metal comes from the current DataProduct row, with quotes doubled for the SQL
            ' literal. Otherwise it is the metal of the product that owns the sub-product code
            ' typed in the combo.
            If MsgBox("Metal Wise Filter", vbQuestion + vbYesNo, "T.Admin") = vbYes Then
                If EntMode = 1 Then
                    ' DataProduct.CurrentRow must be set here, because its Index is read directly.
                    CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N'  and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(DataProduct.Item("Metalcode", DataProduct.CurrentRow.Index).Value & ""), "'", "''") & "') Order by SubProName", MainCon, "")
                Else
                    CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N'  and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=(select top 1 Metal From Product where procode=(select top 1 procode from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ") and isnull(Active,'')<>'N')) Order by SubProName", MainCon, "")
                End If
            Else
                CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N'  Order by SubProName", MainCon, "")
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            ' F2 applies the same metal filter as F3 but asks for no password.
            If EntMode = 1 Then
                CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N'  and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(DataProduct.Item("Metalcode", DataProduct.CurrentRow.Index).Value & ""), "'", "''") & "') Order by SubProName", MainCon, "")
            Else
                CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N'  and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal=(select top 1 Metal From Product where procode=(select top 1 procode from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ") and isnull(Active,'')<>'N')) Order by SubProName", MainCon, "")
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            If EntMode = 1 Then
                ' A grid row with both Procode and Subcode at 0 has no sub-product to follow yet,
                ' so only its Metalcode can be used.
                If Val(DataProduct.Item("Procode", DataProduct.CurrentRow.Index).Value & "") = 0 And Val(DataProduct.Item("Subcode", DataProduct.CurrentRow.Index).Value & "") = 0 Then
                    CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(DataProduct.Item("Metalcode", DataProduct.CurrentRow.Index).Value & ""), "'", "''") & "') Order by SubProName", MainCon, "")
                Else
                    ' Walks subcode to procode, product group, then stock group, and lists every
                    ' active sub-product whose product falls in any product group of that stock
                    ' group.
                    CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N' and ProCode in(select ProCode from Product where productgroupcode in(select productgroupcode from productgroup where stockgroupcode in (select StockGroupCode from Stockgroup where stockgroupcode =(select top 1 StockGroupCode from ProductGroup where productgroupcode in((select ProductGroupCode from product where procode=(select top 1 procode from subproduct where subcode=" & Val(DataProduct.Item("Subcode", DataProduct.CurrentRow.Index).Value & "") & "))))))) Order by SubProName", MainCon, "")
                End If
            Else
                ' Same stock-group chain, starting from the code in the sub-product combo.
                CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,SubCode code from SubProduct where isnull(Active,'')<>'N' and ProCode in(select ProCode from Product where productgroupcode in(select productgroupcode from productgroup where stockgroupcode in (select StockGroupCode from Stockgroup where stockgroupcode =(select top 1 StockGroupCode from ProductGroup where productgroupcode in((select ProductGroupCode from product where procode=(select top 1 procode from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & "))))))) Order by SubProName", MainCon, "")
            End If
        End If
    End Sub
    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter needs a size, then moves to the counter combo for two company codes and to the tag
    ''' type combo for all others.
    ''' </summary>
    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboSize.Text) = "" Then
                MsgBox("Please Fill Size")
                Exit Sub
            End If

            If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                CboPCounter.Focus()
            Else
                CboTagType.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists the sizes linked to the current product in LinkSize plus the active size
            ' named NONE, so a product with no links still offers NONE.
            CboSize = FillComboBoxNormal(CboSize, "select SizeName Name from SizeMaster where isnull(active,'')<>'N' and isnull(SizeCode,0) in(Select SizeCode from LinkSize where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " union Select SizeCode from SizeMaster where isnull(Active,'')<>'N' and Isnull(SizeName,'')='NONE') order by SizeName", MainCon, "")
            ' The first size in SizeName order is preselected. An empty list leaves the text as it
            ' was.
            If CboSize.Items.Count >= 1 Then
                CboSize.Text = CboSize.Items(0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the entry styling is applied here. Unlike the product combos, no F4 is sent, so the
    ''' list is not opened.
    ''' </summary>
    Private Sub CboStSubcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSubcode.Enter
        Call BackColorSk(sender, 1)
    End Sub
End Class
