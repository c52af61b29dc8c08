' Runs keyboard data entry on a tagged-scan form. An operator first unlocks it by typing a
' password, which is looked up in the operator table; a match sets StrPass, enables Panel1 and
' shows the operator's name and code. Enter moves focus between fields (product, branch, stock
' group, product group). F1 on a combo box refills its list from SQL, filtered by whichever
' upstream selection is filled, and the code is read from the text after a backtick. Fields turn
' aqua when entered and white when left, and Calc totals the MsfAdd grid rows into the tray
' totals.
Partial Public Class FrmTagedScan
    Inherits System.Windows.Forms.Form

#Region "NEW"
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call save()
    End Sub
    Private Sub save()


    End Sub

    Private Sub lblnew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblnew.Click
        ' Starts a new entry by clearing the item fields, resetting the photo and setting EntMode
        ' to 1. Focus then goes to the password box if no operator is logged in, to the tray
        ' number if it is blank or zero, or else to the tag number with its text selected so
        ' typing replaces it.
        emp()
        PhotoPicture.Load(SKCurDir + "\sksun.jpg")
        EntMode = 1
        If StrPass = True Then
            If Val(TxtTrayNo.Text) = 0 Then
                TxtTrayNo.Focus()
                Exit Sub
            Else
                TxtTagNo.Focus()
                TxtTagNo.SelectionStart = 0
                TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                Exit Sub
            End If
        Else
            TxtOper_Pass.Focus()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Clears only the per-item fields; tray number, tag number, tray totals and operator labels
    ''' are kept, so consecutive items share them.
    ''' </summary>
    Private Sub emp()
        TxtGrsWt.Text = ""
        TxtNetWt.Text = ""
        TxtRateId.Text = ""
        CboProductSubGroup.Text = ""
        CboProduct.Text = ""
        TxtPieces.Text = ""
        TxtDiaPcs.Text = ""
        TxtDiaWt.Text = ""
        TxtStnPcs.Text = ""
        TxtStWt.Text = ""
    End Sub
#End Region

#Region "RateId"
    Private Sub TxtRateId_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TxtRateId.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRateId_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtRateId.KeyDown
        If e.KeyCode = Keys.Enter Then

        End If
    End Sub
#End Region

#Region "GrsWt"

    Private Sub TxtGrsWt_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TxtGrsWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtGrsWt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtGrsWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' On Enter, a zero or non-numeric weight is blanked instead of being formatted.
            If Val(TxtGrsWt.Text) = 0 Then
                TxtGrsWt.Text = ""
                Exit Sub
            End If
            ' The weight is rounded to two decimals and then shown with three, e.g. "12.3456"
            ' becomes "12.35" and then "12.350".
            TxtGrsWt.Text = Format(Val(Format(Val(TxtGrsWt.Text), "0.00")), "0.000")
        End If
    End Sub
#End Region

#Region "NetWt"
    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TxtNetWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub imgAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imgAdd.Click
        ' Both the add image and the add button reuse the new-entry handler, passing lblnew as
        ' sender.
        lblnew_Click(lblnew, e)
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdAdd.Click
        lblnew_Click(lblnew, e)
    End Sub
    Private Sub lblExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblExit.Click
        CmdExit_Click(CmdExit, e)
    End Sub
    Private Sub lblView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblView.Click
        CmdView_Click(CmdView, e)
    End Sub


    ''' <summary>
    ''' Recomputes the tray totals from every row of MsfAdd, summing columns 2 to 6 into pieces,
    ''' gross weight, net weight, diamond pieces and diamond weight.
    ''' </summary>
    Private Sub Calc()
        Dim I As Integer = 0
        With MsfAdd
            ' The boxes are cleared first so Val of the empty text starts each sum at 0; e.g. two
            ' rows with gross 1.5 and 2.25 give 3.75.
            TxtTrayPcs.Text = ""
            TxtTrayDiaPcs.Text = ""
            TxtTrayDiaWt.Text = ""
            TxtTrayGrsWt.Text = ""
            TxtTrayNetWt.Text = ""
            For I = 0 To .Rows.Count - 1
                TxtTrayPcs.Text = Val(TxtTrayPcs.Text) + Val(.Item(I, 2))
                TxtTrayGrsWt.Text = Val(TxtTrayGrsWt.Text) + Val(.Item(I, 3))
                TxtTrayNetWt.Text = Val(TxtTrayNetWt.Text) + Val(.Item(I, 4))
                TxtTrayDiaPcs.Text = Val(TxtTrayDiaPcs.Text) + Val(.Item(I, 5))
                TxtTrayDiaWt.Text = Val(TxtTrayDiaWt.Text) + Val(.Item(I, 6))
            Next I
        End With
    End Sub
#End Region

#Region "LEAVE"

    Private Sub TxtGrsWt_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TxtGrsWt.Leave
        BackColorSk(sender, 0)
    End Sub

#End Region

#Region "OPERATOR"

    Private Sub TxtOper_Pass_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TxtOper_Pass.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtOper_Pass.GotFocus
        ' The typed password is collected in b rather than in the box, so the buffer restarts
        ' empty each time the box gets focus.
        b = ""
    End Sub
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim A As String
        If e.KeyCode = Keys.Enter Then
            ' Enter with nothing collected leaves the operator logged out without querying.
            If Trim(b) = "" Then
                StrPass = False
                Exit Sub
            End If
            ' The collected characters, not the raw keystrokes, are what gets looked up as
            ' operpass.
            TxtOper_Pass.Text = b
            b = Nothing
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            ' State converts to True for any state other than Closed, so a connection that is
            ' already open is closed before being reopened.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            ' A matching row logs the operator in: name and code are shown, StrPass is set and
            ' Panel1 is enabled so the entry fields become usable. No match clears the labels and
            ' keeps focus on the password box.
            If MainForm.RSS.Read Then
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                StrPass = True
                Panel1.Enabled = True
                TxtTrayNo.Focus()
            Else
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                StrPass = False
                TxtOper_Pass.Focus()
            End If
            MainForm.RSS.Close()
            MainForm.StrSql.Connection.Close()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape logs out by clearing StrPass, disabling Panel1, blanking the fields and
            ' moving focus to the add button.
            StrPass = False
            Panel1.Enabled = False
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            CmdAdd.Focus()
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace drops the last collected character; an empty buffer is left unchanged.
            If Len(b) > 0 Then b = Mid(b, 1, Len(b) - 1)
        ElseIf e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
        Else
            ' Shift and arrow keys fall into the empty branch above and add nothing. Every other
            ' key is turned into a character by adding 138 to its key code, plus 48 more for digit
            ' keys 48 to 57; e.g. key "1" (code 49) appends Chr(235) to b.
            If e.KeyCode > 47 And e.KeyCode < 58 Then
                A = CInt(e.KeyCode) + 138 + 48
            Else
                A = CInt(e.KeyCode) + 138
            End If
            b = b & Chr(A)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Sets the background to aqua when Pattern is 1 and to white for any other value. Str is late
    ''' bound, so any object with a BackColor property works.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Int32)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TxtOper_Pass.Leave
        BackColorSk(sender, 0)
        ' When an operator is already logged in, leaving the box looks the password up again to
        ' refresh the name and code labels. A failed match clears the labels and returns focus,
        ' but StrPass and Panel1 are left as they were.
        If StrPass = True Then
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader()
            If MainForm.RSS.Read Then
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
            Else
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                TxtOper_Pass.Focus()
            End If
            MainForm.RSS.Close()
            MainForm.StrSql.Connection.Close()

        End If
    End Sub
#End Region

#Region "STOCKGROUP"
    Private Sub CboStockGroup_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CboStockGroup.Enter
        BackColorSk(sender, 1)
        ' Sending F4 opens the combo's drop-down list as soon as it gets focus.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboStockGroup_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboStockGroup.KeyDown
        Dim strSqlQry As String
        If e.KeyCode = Keys.Enter Then
            strSqlQry = ""
            ' Enter builds the filter for the product group list. A chosen stock group restricts
            ' it to that StockGroupCode, taken from the text after the backtick, e.g. "RINGS`12"
            ' adds StockGroupCode=12. With no stock group, a metal other than blank or ALL
            ' restricts it to stock groups whose stock type belongs to that metal.
            If Not Trim(CboStockGroup.Text) = "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    strSqlQry = strSqlQry & " and StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & " "
                End If
            Else
                If Not (Trim(cboMetal.Text) = "" Or Trim(cboMetal.Text) = "ALL") Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        ' Single quotes in the metal code are doubled because the code is placed
                        ' inside a quoted SQL literal.
                        strSqlQry = strSqlQry & " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(SKPickCode(cboMetal.Text), "'", "''") & "'))) "
                    End If
                End If
            End If
            ' FillComboBox's result is assigned back to the combo before focus moves on to the
            ' product group.
            CboProductGroup = FillComboBox(CboProductGroup, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & strSqlQry & " order by Name", MainCon, "")
            CboProductGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the stock group list, limited to the selected metal's stock types unless
            ' the metal is blank or ALL.
            If Not (Trim(cboMetal.Text) = "" Or Trim(cboMetal.Text) = "ALL") Then
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(Trim(cboMetal.Text), InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')) order by StockGroup", MainCon, "")
            Else
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", MainCon, "")
            End If
        End If
    End Sub

#End Region

#Region "BRANCH"

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty branch blocks moving on to the stock group.
            If Trim(CboBranch.Text) = "" Then
                MsgBox("Fill Branch")
                Exit Sub
            End If
            CboStockGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' When the default branch parameter is 0, all active branches are listed by name.
            ' Otherwise the default branch is tagged Rno 1 and the rest Rno 2 so it comes first;
            ' e.g. a default of 5 puts branch 5 at the top.
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub
#End Region

#Region "PRODUCTSUBGROUP"
    Private Sub CboProductSubGroup_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CboProductSubGroup.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

#End Region

#Region "PRODUCT"
    Private Sub CboProduct_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboProduct_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CboProduct.KeyDown
        Dim strSqlQry As String

        If e.KeyCode = Keys.Enter Then
            ' A product is required before focus moves on to the branch.
            If Trim(CboProduct.Text) = "" Then
                MsgBox("Fill SubProName")
                Exit Sub
            End If
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 filters the sub-product list by the most specific filled selection only: product
            ' subgroup first, then product group, then stock group, then metal (skipped when blank
            ' or ALL). A filled selection without a backtick adds no filter, even when a broader
            ' selection is also filled.
            strSqlQry = ""
            If Not Trim(CboProductSubGroup.Text) = "" Then
                If InStr(Trim(CboProductSubGroup.Text), "`") > 0 Then
                    strSqlQry = strSqlQry & " and ProCode=" & Val(Trim(Mid(CboProductSubGroup.Text, InStr(Trim(CboProductSubGroup.Text), "`") + 1))) & " "
                End If
            Else
                If Not Trim(CboProductGroup.Text) = "" Then
                    If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                        strSqlQry = strSqlQry & " and ProCode in(Select Procode from Product where isnull(Active,'')<>'N' and ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & ") "
                    End If
                Else
                    If Not Trim(CboStockGroup.Text) = "" Then
                        If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                            strSqlQry = strSqlQry & " and ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ")) "
                        End If
                    Else
                        If Not (Trim(cboMetal.Text) = "" Or Trim(cboMetal.Text) = "ALL") Then
                            If InStr(Trim(cboMetal.Text), "`") > 0 Then
                                strSqlQry = strSqlQry & " and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(SKPickCode(cboMetal.Text), "'", "''") & "')"
                            End If
                        End If
                    End If
                End If
            End If
            CboProduct = FillComboBox(CboProduct, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' " & strSqlQry & " order by SubProName", MainCon, "")
            ' Opens the refreshed list right away so the operator can pick from it.
            SendKeys.Send("{F4}")
        End If
    End Sub

#End Region

#Region "LEAVE"
    Private Sub CboBranch_Leave(sender As Object, e As EventArgs) Handles CboBranch.Leave
        ' Leaving a combo restores its white background, undoing the highlight set on Enter.
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStockGroup_Leave(sender As Object, e As EventArgs) Handles CboStockGroup.Leave
        BackColorSk(sender, 0)
    End Sub

#End Region

End Class
