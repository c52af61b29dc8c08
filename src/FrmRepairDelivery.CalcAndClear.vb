' Part of the repair delivery form that handles grid navigation, totals and row numbering for the
' MsfSA grid and others. Pressing Enter in TxtPanNo stores the customer code, makes sure MsfSA has
' a data row and hands focus to the product grid after FillProduct. Calc rebuilds the weight,
' charge, discount and total text boxes from MsfSA's columns. SnoFill and clea renumber visible
' rows and refocus the grid.
Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

    Private Sub TxtPanNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtPanNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            cuscode = Val(TxtCusCode.Text)
            FrameCustomer.Visible = False
            ' Row 0 is the header, so this guarantees at least one data row to select.
            If MsfSA.Rows.Count <= 1 Then MsfSA.Rows.Count = MsfSA.Rows.Count + 1
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 1
            Call FillProduct("")
            If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
            MsfSaProduct.Col = 2
            MsfSaProduct.Focus()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape only records the code, leaving the frame and grids untouched.
            cuscode = Val(TxtCusCode.Text)
        End If
    End Sub
    Private Sub Calc()
        Dim K As Integer = 0
        TxtWeight.Text = ""
        TxtNetWt.Text = ""
        TxtApCharges.Text = ""
        TxtDiscount.Text = ""
        TxtTotal.Text = ""
        TxtTotMC.Text = ""
        With Me.MsfSA
            For K = 1 To .Rows.Count - 1
                ' Text boxes act as running accumulators and are re-parsed with Val each pass.
                TxtWeight.Text = Format(Val(TxtWeight.Text) + Val(.Item(K, 4) & ""), "0.000")
                TxtNetWt.Text = Format(Val(TxtNetWt.Text) + Val(.Item(K, 6) & ""), "0.000")
                ' Rounding happens each pass, so values 10.4 and 10.4 give "10", then 20.4, then
                ' "20", not 21.
                TxtApCharges.Text = Format(Val(TxtApCharges.Text) + Val(.Item(K, 27) & ""), "0")
                TxtDiscount.Text = Format(Val(TxtDiscount.Text) + Val(.Item(K, 28) & ""), "0")
                TxtTotal.Text = Format(Val(TxtApCharges.Text) - Val(TxtDiscount.Text), "0")
                ' Each cell is first rounded to two decimals, then the sum to a whole number.
                TxtTotMC.Text = Format((Val(TxtTotMC.Text) + (Val(Format(Val(.Item(K, 25) & ""), "0.00")))), "0")
            Next
        End With
    End Sub
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim K As Integer = 0, TotVal As Integer = 0, TotQty As Double = 0.0
        With MsfFill
            For K = 1 To .Rows.Count - 1
                ' Hidden rows get no number, so visible rows stay consecutive.
                If .Rows.Item(K).Visible = True Then
                    TotVal = TotVal + 1
                    If MsfFill.Name = "MsfPU" Then
                        .Item(K, 0) = TotVal
                    Else
                        .Item(K, 1) = TotVal
                    End If
                End If
            Next K
            .Row = .Rows.Count - 1
            If MsfFill.Name = "MsfPU" Then
                .Col = 1
            Else
                .Col = 78
            End If
            .Focus()
        End With
    End Sub
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        ' Str is late bound, so any object with a backcolor property works; any Pattern other than
        ' 1 gives White.
        If Pattern = 1 Then Str.backcolor = System.Drawing.Color.Aqua Else Str.backcolor = System.Drawing.Color.White
    End Sub

    Private Sub clea()
        SnoFill(MsfSA)
    End Sub
End Class
