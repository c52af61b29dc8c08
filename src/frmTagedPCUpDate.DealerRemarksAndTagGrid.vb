' Handles keyboard navigation on the tagging form and two maintenance jobs: saving a dealer tag ID
' against an existing tag, and listing open lots in the DataProduct grid. Enter moves focus from
' field to field, and the next field often depends on the company code in conset.compcode. The F3
' edit first checks that the tag exists, then asks for a password, then updates TagStonePC and
' TagedPC in that order on conset.TranCon. Both lot loaders first read the session date and close
' the form if there is none. They then set Flag and bind DataProduct to a table named after
' conset.Node_ID.
Imports System.Data.SqlClient
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter moves focus to the next field. F3 stores the typed dealer tag ID on the tag shown in
    ''' TxtTagNo.
    ''' </summary>
    Private Sub TxtDealerTagID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDealerTagID.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' For this company group, the product code is the text after the first backtick in
            ' CboProName. For example, "RING`5053" gives 5053, so Enter is passed to CboMC_KeyDown
            ' with conset.E1 and the focus rules below are skipped. With no backtick, InStr
            ' returns 0, Mid returns the whole text, and Val of a name starting with letters gives
            ' 0.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) = 5053 Then
                    CboMC_KeyDown(CboMC, conset.E1)
                    Exit Sub
                End If
            End If
            ' Several codes here also appear in the group above. Those companies reach TxtIGICt
            ' when the product code is not 5053.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRA7" Then
                TxtIGICt.Focus()
            Else

                ' Companies outside the first list go to CboWas if they are in this list, and to
                ' CboStSubcode otherwise.
                If UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Then
                    CboWas.Focus()
                Else
                    CboStSubcode.Focus()
                End If
            End If

        ElseIf e.KeyCode = Keys.F3 Then

            ' The edit runs only for these company codes and only when EntMode is 2. In every
            ' other case F3 does nothing.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                If EntMode = 2 Then
                    Dim ModReadCE As SqlDataReader
                    ' The tag must have no IDate, no OIDate and no de of 'Y', in the branch parsed
                    ' from CboBranch after its backtick. Quotes in the tag number are doubled
                    ' before it goes into the SQL text.
                    ModReadCE = conset.SKDATA("Select * from TagedPC T where isnull(IDate,'')='' and isnull(OIDate,'')='' and  isnull(de,'')<>'Y' and TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", conset.TranCon)
                    If ModReadCE.Read Then
                        ' FrmMsgBox is a shared input box. MsgShow "3" together with the masked
                        ' text box makes it ask for a value, and the typed answer comes back in
                        ' conset.MsgReturn.
                        conset.MsgMessage = "Enter the Password for HUID Edit"
                        conset.MsgTitle = "K.Ramesh"
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        conset.MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        ' Resets the mask so later uses of the shared box show plain text.
                        FrmMsgBox.TxtInput.PasswordChar = ""
                        ' Both sides are upper-cased, so the password check ignores case. The
                        ' expected value comes from the TAGEDITPASSWORD parameter.
                        If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("TAGEDITPASSWORD", "PARAMTEXT")) Then
                            Dim Mst1 As String
                            Mst1 = "Invalid Password"
                            MsgBox(Mst1)
                            Exit Sub
                        End If
                        ' A blank dealer tag ID is rejected only after the password has been
                        ' accepted.
                        If Trim(TxtDealerTagID.Text) = "" Then
                            Dim Mst1 As String
                            Mst1 = "Invalid HUID"
                            MsgBox(Mst1)
                            Exit Sub
                        End If
                        ' Uses the same filter as the existence check, so only an unissued,
                        ' undeleted tag row changes. Transfered is cleared at the same time as
                        ' DealerTagID is set. The TagedPC update below runs only when this call
                        ' returns True.
                        If conset.SKCREATE("UpDate TagStonePC Set Transfered='',DealerTagID='" & Replace(Trim(TxtDealerTagID.Text), "'", "''") & "' where isnull(IDate,'')='' and isnull(OIDate,'')='' and isnull(de,'')<>'Y' and TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", conset.TranCon) = True Then

                            If conset.SKCREATE("UpDate TagedPC Set Transfered='',DealerTagID='" & Replace(Trim(TxtDealerTagID.Text), "'", "''") & "' where isnull(IDate,'')='' and isnull(OIDate,'')='' and isnull(de,'')<>'Y' and TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "", conset.TranCon) = True Then
                                MsgBox("Success")
                            Else
                                MsgBox("UpDate Failed. Kindly ReTry")
                            End If
                        Else
                            MsgBox("UpDate Failed. Kindly ReTry")
                        End If
                    Else
                        ' Reached when no row matches: the tag is unknown in that branch, already
                        ' issued, or marked deleted.
                        MsgBox("Invalid TagNo", vbCritical, "K.Ramesh")
                    End If
                End If
            End If

        End If
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to the designer field. F1 offers every distinct remark already stored in
    ''' TagedPC.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboDesiner.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' FillComboBoxNormal receives the control and returns it, and the result is assigned
            ' back to TxtRemarks.
            TxtRemarks = conset.FillComboBoxNormal(TxtRemarks, "Select Distinct Remarks From TagedPC Order By Remarks", conset.TranCon, "")
        End If
    End Sub

    Private Sub TxtStWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStWt.TextChanged

    End Sub
    Private Sub TxtRateId_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRateId.TextChanged

    End Sub
    Private Sub TxtOrdRepNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.TextChanged

    End Sub
    Private Sub TxtLessWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLessWt.TextChanged

    End Sub
    Private Sub TxtStPcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStPcs.TextChanged

    End Sub
    ''' <summary>
    ''' Enter on the date moves to the branch field.
    ''' </summary>
    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub
    Private Sub TxtNetWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNetWt.TextChanged

    End Sub
    ''' <summary>
    ''' BackColorSk with 1 on entering and 0 on leaving switches the field's highlight on and off.
    ''' </summary>
    Private Sub TxtSalRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalRate.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the less-weight field.
    ''' </summary>
    Private Sub TxtSalRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLessWt.Focus()
        End If
    End Sub

    Private Sub TxtSalRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalRate.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Loads the regular open lots into DataProduct and marks the grid with Flag "RE".
    ''' </summary>
    Private Sub cmdLot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLot.Click
        Dim DsDate As SqlDataReader
        ' Max always returns one row, so the Else branch below runs only if Read fails. When
        ' DateSession has no matching rows, the row carries a null date instead.
        DsDate = conset.SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", conset.TranCon)
        If DsDate.Read Then
            ' Appending "" turns a DBNull date into an empty string, so a missing session date
            ' takes the failure branch.
            If Trim(DsDate.Item("Dates") & "") <> "" Then
                ' The date is formatted as text like 05/Mar/2024 and converted back to a date when
                ' it is assigned to Value.
                DtpDate.Value = Format(DsDate.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                ' The form is closed before Exit Sub, so no grid is loaded without a valid session
                ' date.
                Me.Close()
                DsDate.Close() : Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
            DsDate.Close() : Exit Sub
        End If
        DsDate.Close()
        ' Flag records which lot list is in the grid: "RE" here and "AS" in Button2_Click.
        Flag = "RE"
        Dim Sqldada As SqlDataAdapter
        Dim DsGrid As DataSet
        ' Keeps lots that are not completed, not deleted, and still open. A lot is open if its
        ' piece count differs from the completed pieces or at least 0.5 gross weight is left. For
        ' example, with Piece 10, CPiece 10, GrsWeight 25.3 and CGrsWeight 25.0, only 0.3 is left
        ' and the lot is dropped; with CGrsWeight 24.7 it stays. Bills starting with ME and BType
        ' PART are excluded, and the inner join drops lots without a Product row.
        Sqldada = New SqlDataAdapter("select L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=L.Maker) SmithName,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & conset.MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & conset.MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & conset.MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,intLineSet,Maker,OrderNo,StoneLine,L.IssBranch,L.IDate,L.MetalCode,isnull(L.BType,'') BType from Lot L inner join " & conset.MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & conset.MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where isnull(completed,'')<>'Y'  and isnull(L.de,'')<>'Y' and ((ISNULL(L.Piece,0)-ISNULL(L.CPiece,0))<>0 or (ISNULL(L.GrsWeight,0)-ISNULL(L.CGrsWeight,0))>=0.5) and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' order by IDate Desc, Lotno,Intlineset,Proname,TagTypeName", conset.TranCon)
        DsGrid = New DataSet
        ' The table name includes Node_ID, and the same name is used to read the table back when
        ' binding below.
        Sqldada.Fill(DsGrid, "SKTagedPC" & conset.Node_ID)

        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            ' Keeps the current font family and style and only fixes the size at 10 point and adds
            ' bold.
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
            ' Clears old bindings so each load fully replaces what the grid showed before.
            .DataBindings.Clear()
            .DataSource = DsGrid.Tables("SKTagedPC" & conset.Node_ID)
            ' Widths are set by column position: LotNo, LotDate, Proname, SmithName, SubProName,
            ' Piece.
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
    ''' Minimizes every open form except this one and any form whose Tag is "mainform".
    ''' </summary>
    Private Sub VisibleSep()
        Dim ofrm As Form
        For Each ofrm In Application.OpenForms
            If Trim(ofrm.Tag) <> "mainform" And Trim(ofrm.Name) <> Me.Name Then
                ofrm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the lots excluded by cmdLot_Click, those with an ME bill number or BType Part, and
    ''' sets Flag "AS".
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim DsDate As SqlDataReader
        ' Same session date check as in cmdLot_Click. A failure closes the form before any grid is
        ' loaded.
        DsDate = conset.SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", conset.TranCon)
        If DsDate.Read Then
            If Trim(DsDate.Item("Dates") & "") <> "" Then
                DtpDate.Value = Format(DsDate.Item("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                Me.Close()
                Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
            Exit Sub
        End If
        Flag = "AS"
        Dim Sqldada As SqlDataAdapter
        Dim DsGrid As DataSet
        ' There is no Product join here, so Proname and SubProName are returned as Null. MetalCode
        ' is inserted as the third column, which shifts the positions used below.
        Sqldada = New SqlDataAdapter("select L.LotNo,convert(varchar, Idate, 103) LotDate,MetalCode,Null Proname,(select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=L.Maker) SmithName,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & conset.MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & conset.MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & conset.MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,intLineSet,Maker,OrderNo,StoneLine,L.IssBranch,L.IDate,L.MetalCode,isnull(L.BType,'') BType from Lot L where isnull(completed,'')<>'Y' and isnull(L.de,'')<>'Y' and ((ISNULL(L.Piece,0)-ISNULL(L.CPiece,0))<>0 or (ISNULL(L.GrsWeight,0)-ISNULL(L.CGrsWeight,0))>=0.5) and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by IDate Desc, Lotno,TagTypeName", conset.TranCon)
        DsGrid = New DataSet
        Sqldada.Fill(DsGrid, "SKTagedPC" & conset.Node_ID)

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
            .DataSource = DsGrid.Tables("SKTagedPC" & conset.Node_ID)
            ' Positions here are LotNo, LotDate, MetalCode, Proname, SmithName, the hidden
            ' SubProName, and Piece.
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

    ''' <summary>
    ''' Marking each key press handled stops typed characters from editing cells in the grid.
    ''' Navigation keys raised through KeyDown are not affected.
    ''' </summary>
    Private Sub DataProduct_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataProduct.KeyPress
        e.Handled = True
    End Sub

    Private Sub ChkMultyTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkMultyTag.CheckedChanged

    End Sub

    ''' <summary>
    ''' Enter moves to the gross weight field.
    ''' </summary>
    Private Sub ChkMultyTag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkMultyTag.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtGrsWt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Copies the TagID of the current MsfTaged row, using an empty string for a null value. The
    ''' focus moves before SendKeys so that the F1 press reaches TxtTagNo as if the user had typed
    ''' it.
    ''' </summary>
    Private Sub MsfTaged_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfTaged.DoubleClick
        TxtTagNo.Text = Trim(MsfTaged(MsfTaged.Row, "TagID") & "")
        TxtTagNo.Focus()
        SendKeys.Send("{F1}")
    End Sub
End Class
