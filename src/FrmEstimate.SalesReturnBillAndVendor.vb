' Handles keyboard and focus events for the sales-return bill box, the find combo, the vendor
' picker and the sales-return grid MsfSR on the estimate form. Each Enter handler calls
' BackColorSk with 1 and each Leave handler calls it with 0. The find and vendor combos write
' their choice back into the current row of the sales grid MsfSA and then return focus to it. On
' MsfSR, edits keep column 84 as column 82 minus column 83. Moving between cells recomputes
' columns 90 to 94 from the row's weights, then calls clea and calc1.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtSRBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSRBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSRBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSRBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdSR.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape is passed on to the grid's own KeyDown handler, with MsfSR as the sender and
            ' the same key arguments.
            MsfSR_KeyDown(MsfSR, e)
        End If
    End Sub

    Private Sub TxtSRBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSRBillNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstPurStone_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstPurStone.KeyDown
        If e.KeyCode = Keys.Delete AndAlso LstPurStone.SelectedItems.Count > 0 Then
            ' Only the first selected item is removed, even when several are selected.
            LstPurStone.SelectedItems(0).Remove()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Opens a new, separate instance of this same form rather than reusing the current one.
        ShowForm(New FrmEstimate)
    End Sub

    Private Sub ShowForm(ByVal WhichForm As Form)
        With WhichForm
            .Show()
            .BringToFront()
        End With
    End Sub

    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape clears FindResult, so callers can tell a cancelled search from a chosen one.
            FindResult = ""
            PanelFind.Visible = False
            If SalesManCodeGrid = "SALES" Then
                MsfSA.Row = MsfSA.Row : MsfSA.Col = MsfSA.Col : MsfSA.Focus()
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            FindResult = CboFind.Text
            PanelFind.Visible = False
            If SalesManCodeGrid = "SALES" Then
                ' Stores the text after the first backtick, trimmed, for example "ABC ` 12" gives
                ' "12". With no backtick, InStr returns 0 and the whole trimmed text is stored.
                MsfSA(MsfSA.Row, MsfSA.Col) = Trim(Mid(CboFind.Text, InStr(CboFind.Text, "`") + 1))
                MsfSA.Row = MsfSA.Row : MsfSA.Col = MsfSA.Col : MsfSA.Focus()
            End If
        End If
    End Sub

    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbVendor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbVendor.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbVendor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbVendor.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Column 72 is reset first, so text without a positive code after the backtick leaves
            ' 0 in the cell. For example, "XYZ`105" stores 105.
            MsfSA(MsfSA.Row, 72) = 0
            If Val(Mid(CmbVendor.Text, InStr(Trim(CmbVendor.Text), "`") + 1)) > 0 Then MsfSA(MsfSA.Row, 72) = Val(Mid(CmbVendor.Text, InStr(Trim(CmbVendor.Text), "`") + 1))
            CmbVendor.Visible = False
            MsfSA.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Str As String
            ' Lists customers in the four given categories, skipping rows whose de flag is 'Y'.
            ' The table is qualified with the database named in MAINDB.
            Str = "Select CusName Name,CusCode Code from " & MAINDB & ".Dbo.customer with (nolock) where Category in('DEALER','VENDOR','SMITH','CUSTOMERS') and isnull(de,'')<>'Y' Order by Name "
            CmbVendor = FillComboBox1(CmbVendor, Str, MainCon, "", 1)
            ' Sends F4 to drop down the freshly filled list.
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Escape Then
            CmbVendor.Visible = False
        End If
    End Sub

    Private Sub CmbVendor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbVendor.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbVendor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbVendor.SelectedIndexChanged

    End Sub

    Private Sub CboStProcodeP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStProcodeP.SelectedIndexChanged

    End Sub

    Private Sub MsfWastage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfWastage.Click

    End Sub

    Private Sub TxtStWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStWt.TextChanged

    End Sub

    Private Sub FrameWastage_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles FrameWastage.Paint

    End Sub

    Private Sub TxtSRBillNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSRBillNo.TextChanged

    End Sub

    Private Sub MsfSR_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSR.KeyDownEdit
        With MsfSR
            ' Keeps column 84 as column 82 minus column 83 at three decimals, for example 10.5 and
            ' 2.25 give "8.250".
            .Item(.Row, 84) = Format(Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & ""), "0.000")
        End With
    End Sub

    Private Sub MsfSR_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSR.KeyPressEdit
        With MsfSR
            ' Only columns 81 and 82 accept typed keys. Setting Handled in other columns discards
            ' the keystroke.
            If .Col = 81 Or .Col = 82 Then
                .Item(.Row, 84) = Format(Val(.Item(.Row, 82) & "") - Val(.Item(.Row, 83) & ""), "0.000")
            Else
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub MsfSR_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSR.RowColChange
        With MsfSR
            ' Row is negative when no data row is current, and such a row must not be indexed.
            If .Row < 0 Then Exit Sub
            ' The recalculation runs only when column 3 differs from column 82. For example, with
            ' col3=10, col82=8, col36=1000, col32=20, col33=30, col37=5 and col38=100: PWt=950,
            ' PcsCal=95, LIPWt=2, the product is 190 and LWast=9.5. That gives col90=810,
            ' col93=90.50 and col94=900.50.
            If Val(.Item(.Row, 3) & "") <> Val(.Item(.Row, 82) & "") Then
                Dim PWt As Double = Val(.Item(.Row, 36) & "") - Val(Val(.Item(.Row, 32) & "") + Val(.Item(.Row, 33) & ""))
                Dim PcsCal As Double = Val(PWt) / Val(.Item(.Row, 3) & "")
                Dim LIPWt As Double = Format(Val(.Item(.Row, 3) & "") - Val(.Item(.Row, 82) & ""), "0.000")
                Dim LWast As Double = 0
                If Val(.Item(.Row, 37) & "") <> 0 Then
                    ' The product of LIPWt and PcsCal is rounded to a whole number before the
                    ' column 37 percentage is applied. The result is then rounded to one decimal.
                    LWast = Format(Val(Val(Format(Val(LIPWt) * Val(PcsCal), "0")) * Val(.Item(.Row, 37) & "")) / 100, "0.0")
                End If
                .Item(.Row, 90) = Val(.Item(.Row, 36) & "") - Val(Format(Val(LIPWt) * Val(PcsCal), "0"))
                .Item(.Row, 92) = .Item(.Row, 90) & ""
                .Item(.Row, 93) = Format(Val(.Item(.Row, 38) & "") - Val(LWast), "0.00")
                .Item(.Row, 94) = Format(Val(.Item(.Row, 90) & "") + Val(.Item(.Row, 93) & ""), "0.00")
            End If
            ' clea and calc1 run on every cell change, whether or not the row was recalculated.
            clea()
            calc1()
        End With
    End Sub

End Class
