' Drives keyboard navigation between the entry fields of a tag internal transfer form, loads open
' lots into the DataProduct grid, and sends tag IDs from the MsfTaged grid into the barcode tag
' box. cmdLot_Click and Button2_Click follow the same steps. Each reads the latest session date
' for project 4 into DtpDate, marks fully consumed lots as completed, then binds a query of
' still-open lots into DataProduct. They set Flag to "RE" or "AS" and list opposite sets of lots.
' The MsfTaged key handlers copy a tag ID into TxtTagNo and TxtBarTagNo, may ask for a
' parameter-stored password, and then call TxtBarTagNo_KeyDown. They rely on shared state such as
' compcode, TranCon, MAINDB, Node_ID and the FrmMsgBox message globals.
Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter (key code 13) moves focus forward. Listed company codes go to TxtIGICt and all others
    ''' go to CboStSubcode. The code is trimmed and upper-cased before comparison, so stray spaces
    ''' or lower case still match.
    ''' </summary>
    Private Sub TxtDealerTagID_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtDealerTagID.KeyDown
        If e.KeyCode = 13 Then
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" _
                Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" _
                Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
                Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
                TxtIGICt.Focus()
            Else
                CboStSubcode.Focus()
            End If
        End If
    End Sub

    Private Sub TxtRemarks_Enter(sender As Object, e As System.EventArgs) Handles TxtRemarks.Enter
        ' BackColorSk is called with 1 on entering a field and with 0 in Leave handlers such as
        ' TxtSalRate_Leave, marking which field is active.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = 13 Then
            CboDesiner.Focus()
        ElseIf e.KeyCode = 112 Then
            ' F1 (key code 112) rebuilds TxtRemarks from FillComboBoxNormal over the distinct
            ' remarks already stored in Taged. The returned control is assigned back to the
            ' TxtRemarks variable itself.
            TxtRemarks = FillComboBoxNormal(TxtRemarks, "Select Distinct Remarks From Taged Order By Remarks", TranCon, "")
        End If
    End Sub

    Private Sub TxtStWt_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtStWt.TextChanged

    End Sub

    Private Sub TxtRateId_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtRateId.TextChanged

    End Sub

    Private Sub TxtOrdRepNo_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtOrdRepNo.TextChanged

    End Sub

    Private Sub TxtLessWt_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtLessWt.TextChanged

    End Sub

    Private Sub TxtStPcs_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtStPcs.TextChanged

    End Sub

    Private Sub DtpDate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = 13 Then
            ' Enter on the date picker moves focus to the branch combo.
            CboBranch.Focus()
        End If
    End Sub

    Private Sub TxtNetWt_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtNetWt.TextChanged

    End Sub

    Private Sub TxtSalRate_Enter(sender As Object, e As System.EventArgs) Handles TxtSalRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSalRate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtSalRate.KeyDown
        If e.KeyCode = 13 Then
            TxtLessWt.Focus()
        End If
    End Sub

    Private Sub TxtSalRate_Leave(sender As Object, e As System.EventArgs) Handles TxtSalRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cmdLot_Click(sender As Object, e As System.EventArgs) Handles cmdLot.Click

        Dim Rs As SqlClient.SqlDataReader
        ' Max without GROUP BY always returns exactly one row, so the usual failure path is a NULL
        ' date rather than a missing row. Appending "" turns a NULL into an empty string before
        ' Trim.
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read() Then
            If Trim(Rs("Dates") & "") = "" Then
                MsgBox("Date Session Failed")
                ' The form is closed when no session date exists, and the reader is closed before
                ' leaving so TranCon is not left with an open reader.
                DateValid = False
                Me.Close()
                Rs.Close() : Exit Sub
            Else
                ' Formatting to dd/MMM/yyyy and assigning the string back to Value drops any time
                ' part of the stored session date.
                DtpDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy")
                DateValid = True
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
            Rs.Close() : Exit Sub
        End If
        ' Flag records that the regular lot list was loaded; Button2_Click sets "AS" for the other
        ' list.
        Flag = "RE"
        ' Marks a lot completed once each target value (pieces, amount, gross weight, stone and
        ' diamond weights and amounts) is at or below its C-prefixed counterpart, with NULLs
        ' counted as 0. For example, Piece 10 / CPiece 10 with GrsWeight 50 / CGrsWeight 50.2
        ' qualifies if the other pairs also hold. This runs before the select so such lots drop
        ' out of the grid.
        Rs = SKDATA("update Lot set Completed='Y',Transfered='' where isnull(Piece,0)<=isnull(cpiece,0) and isnull(amount,0)<=isnull(camount,0) and isnull(completed,'')<>'Y'  and isnull(de,'')<>'Y' and isnull(Grsweight,0)<=isnull(cgrsweight,0) and  isnull(stnwt,0)<=isnull(cstnwt,0) and  isnull(diawt,0)<=isnull(cdiawt,0) and  isnull(stnamount,0)<=isnull(stncamount,0)  and  isnull(diaamount,0)<=isnull(diacamount,0)", TranCon)
        Rs.Close()

        Dim Da As SqlClient.SqlDataAdapter, Ds As DataSet

        ' Lists lots that are not completed and not flagged de. A lot must still have pieces left
        ' or at least 0.5 gross weight left. For example, Piece 5 / CPiece 5 with GrsWeight 10.0 /
        ' CGrsWeight 9.6 leaves 0 pieces and 0.4 weight, so it is excluded. Bills starting with ME
        ' and BType PART are left out, and the inner join to Product also drops lots whose product
        ' code has no match.
        Da = New SqlClient.SqlDataAdapter("select L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=L.Maker) SmithName,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,intLineSet,Maker,OrderNo,StoneLine,L.IssBranch,L.IDate,L.MetalCode,isnull(L.BType,'') BType from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where isnull(completed,'')<>'Y'  and isnull(L.de,'')<>'Y' and ((ISNULL(L.Piece,0)-ISNULL(L.CPiece,0))<>0 or (ISNULL(L.GrsWeight,0)-ISNULL(L.CGrsWeight,0))>=0.5) and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' order by IDate Desc, Lotno,Intlineset,Proname,TagTypeName", TranCon)
        Ds = New DataSet
        ' The table name includes Node_ID, and the same name is used below to pick the table for
        ' DataSource.
        Da.Fill(Ds, "SKTaged" & Node_ID)

        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            ' Keeps the existing font family and style, but forces bold at 10 points.
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .BackColor = Color.Bisque
        End With

        With DataProduct
            .Visible = True
            .Left = 0
            .Top = 10
            .Height = 515
            .Width = 990
            ' Old bindings are cleared before rebinding so a previous list does not stay attached.
            .DataBindings.Clear()
            .DataSource = Ds.Tables("SKTaged" & Node_ID)
            ' Column indexes follow the select order: LotNo, LotDate, Proname, SmithName,
            ' SubProName, Piece.
            .Columns(0).Width = 100
            .Columns(1).Width = 100
            .Columns(2).Width = 150
            .Columns(3).Width = 200
            .Columns(4).Width = 200
            .Columns(5).Width = 75
            .Refresh()
            .Focus()
        End With

    End Sub


    ''' <summary>
    ''' Minimizes every open form except this one and any whose Tag is "mainform".
    ''' </summary>
    Private Sub VisibleSep()
        For Each Child As Form In Application.OpenForms
            If Trim(Child.Tag) <> "mainform" And Trim(Child.Name) <> Me.Name Then
                Child.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim Rs As SqlClient.SqlDataReader
        ' Performs the same session-date check as cmdLot_Click, with the same close-on-failure
        ' behaviour.
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read() Then
            If Trim(Rs("Dates") & "") = "" Then
                MsgBox("Date Session Failed")
                DateValid = False
                Me.Close()
                Rs.Close() : Exit Sub
            Else
                DtpDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy")
                DateValid = True
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
            Rs.Close() : Exit Sub
        End If
        ' Flag marks that the ME/Part lot list was loaded.
        Flag = "AS"
        ' Applies the same completion update as cmdLot_Click before listing.
        Rs = SKDATA("update Lot set Completed='Y',Transfered='' where isnull(Piece,0)<=isnull(cpiece,0) and isnull(amount,0)<=isnull(camount,0) and isnull(completed,'')<>'Y'  and isnull(de,'')<>'Y' and isnull(Grsweight,0)<=isnull(cgrsweight,0) and  isnull(stnwt,0)<=isnull(cstnwt,0) and  isnull(diawt,0)<=isnull(cdiawt,0) and  isnull(stnamount,0)<=isnull(stncamount,0)  and  isnull(diaamount,0)<=isnull(diacamount,0)", TranCon)
        Rs.Close()

        Dim Da As SqlClient.SqlDataAdapter, Ds As DataSet

        ' Selects the complement of cmdLot's list: lots whose BillNo starts with ME or whose BType
        ' is Part. There is no Product join, so MetalCode comes third and Proname and SubProName
        ' are returned as Null. The same remaining-quantity rule applies: pieces left, or at least
        ' 0.5 gross weight left.
        Da = New SqlClient.SqlDataAdapter("select L.LotNo,convert(varchar, Idate, 103) LotDate,MetalCode,Null Proname,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=L.Maker) SmithName,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,intLineSet,Maker,OrderNo,StoneLine,L.IssBranch,L.IDate,L.MetalCode,isnull(L.BType,'') BType from Lot L where isnull(completed,'')<>'Y' and isnull(L.de,'')<>'Y' and ((ISNULL(L.Piece,0)-ISNULL(L.CPiece,0))<>0 or (ISNULL(L.GrsWeight,0)-ISNULL(L.CGrsWeight,0))>=0.5) and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by IDate Desc, Lotno,TagTypeName", TranCon)
        Ds = New DataSet
        Da.Fill(Ds, "SKTaged" & Node_ID)

        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .BackColor = Color.Bisque
        End With

        With DataProduct
            .Visible = True
            .Left = 0
            .Top = 10
            .Height = 515
            .Width = 990
            .DataBindings.Clear()
            .DataSource = Ds.Tables("SKTaged" & Node_ID)
            ' Indexes shift by one from cmdLot's layout because MetalCode is column 2. SubProName,
            ' always Null here, is hidden at index 5.
            .Columns(0).Width = 100
            .Columns(1).Width = 100
            .Columns(2).Width = 50
            .Columns(3).Width = 200
            .Columns(4).Width = 250
            .Columns(5).Visible = False
            .Columns(6).Width = 75
            .Refresh()
            .Focus()
        End With
    End Sub

    Private Sub DataProduct_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DataProduct.KeyPress
        ' Marks every typed character as handled so key presses in the lot grid do not reach its
        ' default character handling.
        e.Handled = True
    End Sub

    Private Sub ChkMultyTag_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkMultyTag.CheckedChanged

    End Sub

    Private Sub ChkMultyTag_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ChkMultyTag.KeyDown
        If e.KeyCode = 13 Then
            ' Enter on the multi-tag checkbox moves on to gross weight.
            TxtGrsWt.Focus()
        End If
    End Sub

    Private Sub MsfTaged_DoubleClick(sender As Object, e As System.EventArgs) Handles MsfTaged.DoubleClick
        ' Copies the current row's TagID. Focus must move to TxtTagNo before SendKeys, because the
        ' F1 keystroke goes to the focused control and triggers its own F1 handling.
        TxtTagNo.Text = Trim(CStr(MsfTaged.Item(MsfTaged.Row, "TagID") & ""))
        TxtTagNo.Focus()
        SendKeys.Send("{F1}")
    End Sub


    Private Sub MsfTaged_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MsfTaged.KeyDown

        ' Key code 68 (the D key) sends the selected tag through the barcode tag handler.
        If e.KeyCode = 68 Then
            TxtTagNo.Text = Trim(CStr(MsfTaged.Item(MsfTaged.Row, "TagID") & ""))
            TxtBarTagNo.Text = TxtTagNo.Text

            ' For the listed company codes, a tag may need a password before it is sent on.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
                Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                Dim Rs As SqlClient.SqlDataReader
                ' Finds the tag in Taged if it is not flagged de and has no IDate, and takes
                ' Metals from the product of the tag's subproduct. Single quotes in the tag ID are
                ' doubled for the SQL literal.
                Rs = SKDATA("Select (Select Top 1 Metal from " & MAINDB & ".Dbo.Product where ProCode=(select Top 1 ProCode from " & MAINDB & ".dbo.Subproduct where subcode=t.subcode)) Metals, * from Taged T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId='" & Replace(Trim(TxtBarTagNo.Text), "'", "''") & "'", TranCon)
                If Rs.Read() Then
                    ' A password is asked only when the metal is "S"; when there is no matching
                    ' row or another metal, the tag goes straight on.
                    If UCase(Trim(Rs("Metals") & "")) = "S" Then
                        MsgMessage = "Enter the Password for Dublicate Tag Print"
                        MsgTitle = "S.Solsatro"
                        ' FrmMsgBox is shared, so its input is masked only for this dialog and
                        ' unmasked again right after ShowDialog. MsgMessage, MsgTitle and MsgShow
                        ' are set before the dialog, and MsgReturn is read after it.
                        FrmMsgBox.TxtInput.PasswordChar = "*"c
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = ControlChars.NullChar
                        ' The comparison trims and upper-cases the input and upper-cases the
                        ' parameter TRANSFERTAGPRINTPASSWORD, so the match ignores case. A
                        ' mismatch leaves before any tag is sent.
                        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("TRANSFERTAGPRINTPASSWORD", "PARAMTEXT")) Then
                            MsgBox("Invalid Password")
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Calls the barcode handler directly with E1, then clears the box so the next tag
            ' starts empty.
            TxtBarTagNo_KeyDown(TxtBarTagNo, E1)
            TxtBarTagNo.Text = ""
        ElseIf e.KeyCode = 114 Then
            ' For these company codes, bulk handling always asks for the password, whatever the
            ' metal.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
                Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then

                MsgMessage = "Enter the Password for Dublicate Tag Print"
                MsgTitle = "S.Solsatro"
                FrmMsgBox.TxtInput.PasswordChar = "*"c
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ControlChars.NullChar
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("TRANSFERTAGPRINTPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
            ' The default button is No, so pressing Enter cancels the bulk run.
            If MsgBox("Are You Print Multy Barcode", vbCritical + vbYesNo + vbDefaultButton2, "S.Solsatro") = vbNo Then
                Exit Sub
            End If
            FrmBarcodeBulk.ShowDialog()
            ' Selections are read from MainForm.MsfTaged after the bulk dialog closes.
            MsfTagedShow = MainForm.MsfTaged
            Dim I As Integer, J As Integer, K As Integer
            With MsfTagedShow
                ' Starts at row 1, skipping row 0, and handles only rows whose Sele column is "Y".
                For I = 1 To .Rows.Count - 1
                    If UCase(Trim(CStr(.Item(I, "Sele") & ""))) = "Y" Then
                        TxtTagNo.Text = Trim(CStr(.Item(I, "TagID") & ""))
                        TxtBarTagNo.Text = TxtTagNo.Text
                        ' Each selected tag goes through the same handler as the D key path, one
                        ' at a time.
                        TxtBarTagNo_KeyDown(TxtBarTagNo, E1)
                        For J = 1 To 500
                            For K = 1 To 1000000
                            Next
                        Next
                        TxtBarTagNo.Text = ""
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub TxtOrdLine_Enter(sender As Object, e As System.EventArgs) Handles TxtOrdLine.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOrdLine_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdLine.KeyDown
        If e.KeyCode = 13 Then
            ' Enter on the order line moves focus to the pieces field.
            TxtPcs.Focus()
        End If
    End Sub

    Private Sub TxtOrdLine_Leave(sender As Object, e As System.EventArgs) Handles TxtOrdLine.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
