' Keyboard and focus handlers for the credit-staff, customer-detail and payment controls on the
' sales form. Enter and Leave handlers call BackColorSk with 1 when a control gains focus and 0
' when it loses it. Pressing Enter in the credit-staff box looks up the typed short name in the
' Operator table and fills the form-level CRSalManCod and CRSalManCusCod before moving focus to
' TxtCash. The other KeyDown handlers move focus between fields, reload combo lists on F1, and
' renumber the bank list after a row is deleted.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub TxtToBeBalance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToBeBalance.TextChanged

    End Sub

    Private Sub TxtCrStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCrStaff.Enter
        BackColorSk(sender, 1)

    End Sub

    ''' <summary>
    ''' Only the Enter key triggers validation. Any failure shows a message and exits, so focus
    ''' stays in this box.
    ''' </summary>
    Private Sub TxtCrStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCrStaff.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RcCreditDue1 As SqlDataReader
            ' Both codes are reset first so a code from an earlier lookup cannot survive a blank
            ' or unmatched entry.
            CRSalManCod = 0
            CRSalManCusCod = 0
            If Trim(TxtCrStaff.Text) = "" Then
                ' A blank name is accepted only when the trimmed, upper-cased compcode is in this
                ' list. The empty Then branch lets those companies continue with both codes still
                ' 0.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" _
                    Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" _
                    Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" _
                    Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" _
                    Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" _
                    Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                Else
                    MsgBox("Invalid Credit Staff Name")
                    Exit Sub
                End If
            Else
                ' Doubling single quotes keeps the name inside the SQL literal, so O'Neil is sent
                ' as O''Neil. Rows whose de or Retd is 'Y' are excluded, and only the first
                ' matching row is read.
                RcCreditDue1 = SKDATA("Select * from Operator with (nolock) where Oper_ShName='" & Replace(Trim(TxtCrStaff.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
                If RcCreditDue1.Read Then
                    ' Concatenating with "" turns a DBNull column into an empty string, which Val
                    ' converts to 0 rather than raising an error.
                    CRSalManCod = Val("" & RcCreditDue1("Oper_Code") & "")
                    CRSalManCusCod = Val("" & RcCreditDue1("CusCode") & "")
                Else
                    MsgBox("Invalid Credit Staff Name Kindly Check")
                    Exit Sub
                End If
            End If
            ' A matched operator can still fail here. For example, Oper_Code 12 with CusCode 0 is
            ' rejected unless compcode is in the same list as above.
            If Val(CRSalManCod) <= 0 Or Val(CRSalManCusCod) <= 0 Then
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" _
                    Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" _
                    Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" _
                    Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" _
                    Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" _
                    Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                Else
                    MsgBox("Invalid Credit Staff Name")
                    Exit Sub
                End If
            End If
            ' Focus moves on only after both checks pass or the company is exempt.
            TxtCash.Focus()

        End If

    End Sub

    Private Sub TxtCrStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCrStaff.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtCrStaff_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCrStaff.TextChanged

    End Sub

    Private Sub CboSalutation_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalutation.Enter
        BackColorSk(sender, 1)

    End Sub

    ''' <summary>
    ''' Enter moves to the name field. Escape hides cusflx and hands the same key event on to the
    ''' PAN-number handler.
    ''' </summary>
    Private Sub CboSalutation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalutation.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtName.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            cusflx.Visible = False
            ' The original KeyEventArgs is passed through, so TxtPanNo_KeyDown sees Escape as if
            ' it had been pressed there.
            TxtPanNo_KeyDown(TxtPanNo, e)

        End If
    End Sub

    Private Sub CboSalutation_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalutation.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtBal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtBal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBal.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub LstBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBank.KeyDown
        With LstBank
            If e.KeyCode = Keys.Escape Then
                CboChequeBank.Focus()
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                Dim i As Integer
                ' Rows are renumbered from 1 so the first column stays sequential. After the
                ' second of three rows is deleted, the remaining two show 1 and 2.
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                ' Coll is called after every change to the list's contents.
                Coll()

            End If
        End With

    End Sub

    Private Sub CboPRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPRemarks.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub CboPRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter does nothing here, so focus stays in the remarks box.
            Exit Sub
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the list from Product rows whose Active is not 'N', ordered by name. The
            ' form's field is then set to the control that FillComboBoxNormal returns.
            CboPRemarks = FillComboBoxNormal(CboPRemarks, "Select ProName Name from Product with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "")

        End If
    End Sub

    Private Sub CboPRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPRemarks.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboOccupation_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOccupation.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub CboOccupation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOccupation.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter skips straight to the cash field.
            TxtCash.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 loads the non-blank occupations from Params whose Active is not 'N'. The column
            ' is aliased as Area.
            CboOccupation = FillComboBoxNormal(CboOccupation, "Select Occupation as Area from Params with (nolock) where isnull(Occupation,'')<>'' and isnull(Active,'')<>'N'  Order By Occupation", MainCon, "")

        End If
    End Sub

    Private Sub CboOccupation_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOccupation.Leave
        BackColorSk(sender, 0)

    End Sub

    ''' <summary>
    ''' Entering the reference-staff box uses the same BackColorSk(sender, 1) call as the other
    ''' fields.
    ''' </summary>
    Private Sub TxtRefStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRefStaff.Enter
        BackColorSk(sender, 1)

    End Sub

End Class
