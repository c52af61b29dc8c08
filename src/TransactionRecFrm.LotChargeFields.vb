' Handles a lot entry panel on the transaction form: it totals pieces, weight and amount from the
' tagged grid, and moves the user through the lot fields with the Enter key. Each field's Enter
' and Leave events call BackColorSk with 1 and then 0, so the two calls must stay paired. Enter
' moves focus from type to wastage, making charge, hallmark, purity and rate, with the combo
' fields checked for blanks on the way. The rate field checks all four combos again and asks for
' confirmation before SaveLotPC is called.
Imports System.Data.SqlClient
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds six total boxes from MsfTaged: three over all rows and three over rows whose column
    ''' 0 is "Y". Column 16 holds pieces, column 17 weight and column 18 amount.
    ''' </summary>
    Private Sub CalcLot()
        Dim I As Integer

        ' The boxes are blanked first because each sum below reads its running total back from the
        ' box text. Val of "" is 0, so the totals start from zero.
        TxtLotTotPcs.Text = ""
        TxtLotTotPcsSele.Text = ""
        TxtLotTotWeight.Text = ""
        TxtLotTotWeightSele.Text = ""
        TxtLotTotAmount.Text = ""
        TxtLotTotAmountSele.Text = ""

        With MsfTaged
            ' Starts at row 1, so row 0 is never added. With only one row, the loop body does not
            ' run and all six boxes stay empty rather than showing 0.
            For I = 1 To .Rows.Count - 1
                ' Appending "" turns an empty cell into a string, and Val then reads it as 0.
                ' Pieces are not formatted, so the total shows as a plain number.
                TxtLotTotPcs.Text = Val(TxtLotTotPcs.Text) + Val(.Item(I, 16) & "")
                ' The total is formatted again on every row and read back with Val, so rounding
                ' happens at each step. For example, weights 1.25 and 2.5 give "1.250" and then
                ' "3.750".
                TxtLotTotWeight.Text = Format(Val(TxtLotTotWeight.Text) + Val(.Item(I, 17) & ""), "0.000")
                TxtLotTotAmount.Text = Format(Val(TxtLotTotAmount.Text) + Val(.Item(I, 18) & ""), "0.00")
                ' Only an exact "Y", ignoring surrounding spaces, counts as selected. A lowercase
                ' "y" or any other mark leaves the row out of the selected totals.
                If Trim(.Item(I, 0) & "") = "Y" Then
                    TxtLotTotPcsSele.Text = Val(TxtLotTotPcsSele.Text) + Val(.Item(I, 16) & "")
                    TxtLotTotWeightSele.Text = Format(Val(TxtLotTotWeightSele.Text) + Val(.Item(I, 17) & ""), "0.000")
                    TxtLotTotAmountSele.Text = Format(Val(TxtLotTotAmountSele.Text) + Val(.Item(I, 18) & ""), "0.00")
                End If
            Next
        End With
    End Sub

    Private Sub TxtLotTotWeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLotTotWeight.TextChanged

    End Sub

    Private Sub TxtCreditDays_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCreditDays.TextChanged

    End Sub

    Private Sub CboTypeLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTypeLot.Enter
        ' Passes 1 on entry. The Leave handler passes 0 for the same control.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTypeLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTypeLot.KeyDown
        ' Escape only hides FrameLot. The combo values and other lot fields are left as they are.
        If e.KeyCode = Keys.Escape Then
            FrameLot.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' A blank type keeps focus here. Any non-blank text passes, even if it is not in the
            ' list.
            If Trim(CboTypeLot.Text) = "" Then
                MsgBox("Fill Type")
            Else
                CboWasLot.Focus()
            End If
        End If
    End Sub

    Private Sub CboTypeLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTypeLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTypeLot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTypeLot.SelectedIndexChanged

    End Sub

    Private Sub MsfTaged_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfTaged.Click

    End Sub

    Private Sub CboWasLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWasLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboWasLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWasLot.KeyDown
        ' Works the same way as the type combo, except that Escape is not handled here.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboWasLot.Text) = "" Then
                MsgBox("Fill Wastage Type")
            Else
                TxtWasLot.Focus()
            End If
        End If
    End Sub

    Private Sub CboWasLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWasLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboWasLot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWasLot.SelectedIndexChanged

    End Sub

    Private Sub CboMCLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMCLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMCLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMCLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMCLot.Text) = "" Then
                MsgBox("Fill MC Type")
            Else
                TxtMCLot.Focus()
            End If
        End If
    End Sub

    Private Sub CboMCLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMCLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboMCLot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMCLot.SelectedIndexChanged

    End Sub

    Private Sub CboHMLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHMLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboHMLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHMLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboHMLot.Text) = "" Then
                MsgBox("Fill HM Type")
            Else
                TxtHMLot.Focus()
            End If
        End If
    End Sub

    Private Sub CboHMLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHMLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboHMLot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboHMLot.SelectedIndexChanged

    End Sub

    Private Sub TxtWasLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasLot.KeyDown
        ' The wastage value is not checked, so an empty or zero value still moves on to the making
        ' charge type.
        If e.KeyCode = Keys.Enter Then
            CboMCLot.Focus()
        End If
    End Sub

    Private Sub TxtWasLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasLot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWasLot.TextChanged

    End Sub

    Private Sub TxtMCLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCLot.KeyDown
        ' The making charge value is not checked before focus moves to the hallmark type.
        If e.KeyCode = Keys.Enter Then
            CboHMLot.Focus()
        End If
    End Sub

    Private Sub TxtMCLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCLot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMCLot.TextChanged

    End Sub

    Private Sub TxtHMLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMLot.KeyDown
        ' The hallmark value is not checked before focus moves to purity.
        If e.KeyCode = Keys.Enter Then
            TxtPurityLot.Focus()
        End If
    End Sub

    Private Sub TxtHMLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMLot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMLot.TextChanged

    End Sub

    Private Sub TxtPurityLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurityLot.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPurityLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPurityLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Purity of zero, a negative value, or text that Val reads as 0 asks for confirmation
            ' instead of blocking. Answering No exits and keeps focus here, while Yes falls
            ' through to the rate field.
            If Val(TxtPurityLot.Text) <= 0 Then
                If MsgBox("Invalid Purity. Are You Allow", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, "K.Arul") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            TxtRateLot.Focus()
        End If
    End Sub

    Private Sub TxtPurityLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurityLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPurityLot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPurityLot.TextChanged

    End Sub

    Private Sub TxtRateLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateLot.Enter
        BackColorSk(sender, 1)
    End Sub


    Private Sub TxtRateLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateLot.KeyDown
        ' All four combos are checked again because the earlier Enter checks only run when Enter
        ' is pressed in them. Tab or a mouse click can reach this box with a type left blank.
        If e.KeyCode = Keys.Enter Then
            ' Each failed check shows its message, moves focus to the blank combo and exits, so
            ' the first blank in the order type, wastage, making charge, hallmark is reported.
            If Trim(CboTypeLot.Text) = "" Then
                MsgBox("Fill Type")
                CboTypeLot.Focus()
                Exit Sub
            End If
            If Trim(CboWasLot.Text) = "" Then
                MsgBox("Fill Wastage Type")
                CboWasLot.Focus()
                Exit Sub
            End If
            If Trim(CboMCLot.Text) = "" Then
                MsgBox("Fill MC Type")
                CboMCLot.Focus()
                Exit Sub
            End If
            If Trim(CboHMLot.Text) = "" Then
                MsgBox("Fill HM Type")
                CboHMLot.Focus()
                Exit Sub
            End If
            ' Only an exact zero is refused, and focus stays here. A negative rate passes this
            ' check.
            If Val(TxtRateLot.Text) = 0 Then
                MsgBox("Invalid Rate")
                Exit Sub
            End If
            ' Save runs only on Yes. A No answer shows "Failed" and leaves every field as entered,
            ' so pressing Enter again asks once more.
            If MsgBox("Do You Want UpDate", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "K.Arul") = MsgBoxResult.Yes Then
                SaveLotPC()
            Else
                MsgBox("Failed")
            End If

        End If

    End Sub


End Class
