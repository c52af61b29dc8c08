' Runs keyboard entry for a lot-pricing panel and totals the tagged grid. Pressing Enter moves
' focus along a fixed chain: type combo, wastage combo, wastage text, MC combo, MC text, HM combo,
' HM text, purity, then rate. The combo steps refuse to advance while blank. Every field calls
' BackColorSk with 1 when entered and 0 when left. Enter on the rate box checks the four combos
' and the rate again, then asks for confirmation before calling SaveLotPC. CalcLot separately sums
' pieces, weight and amount from MsfTaged for all rows and for rows marked "Y".
Imports System.Data.SqlClient
Imports System.IO.File
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills six total boxes from MsfTaged, reading pieces from column 16, weight from 17 and
    ''' amount from 18. Each row adds to the grand totals, and rows whose column 0 is "Y" also add
    ''' to the selected totals.
    ''' </summary>
    Private Sub CalcLot()
        Dim i As Integer
        ' The boxes are cleared first because each running total is read back from its own box
        ' with Val, and Val("") gives 0 as the starting value.
        TxtLotTotPcs.Text = ""
        TxtLotTotPcsSele.Text = ""
        TxtLotTotWeight.Text = ""
        TxtLotTotWeightSele.Text = ""
        TxtLotTotAmount.Text = ""
        TxtLotTotAmountSele.Text = ""
        With MsfTaged
            ' Starts at row 1, so row 0 is never summed. With only row 0 present the loop does not
            ' run and every box stays empty.
            For i = 1 To .Rows.Count - 1
                ' Appending "" turns an empty cell into "" so Val returns 0 instead of failing.
                ' Pieces are stored unformatted, so 3 plus 2 shows "5".
                TxtLotTotPcs.Text = Val(TxtLotTotPcs.Text) + Val(.Item(i, 16) & "")
                ' The total is rounded to three places at every step and read back the next time
                ' round. For example, weights 1.2 and 0.35 give "1.200", then "1.550". The "0.000"
                ' pattern has no grouping separator, so Val can read the whole text back.
                TxtLotTotWeight.Text = Format(Val(TxtLotTotWeight.Text) + Val(.Item(i, 17) & ""), "0.000")
                TxtLotTotAmount.Text = Format(Val(TxtLotTotAmount.Text) + Val(.Item(i, 18) & ""), "0.00")

                ' The same & "" guard lets a blank selection cell compare as "" rather than
                ' Nothing. Only an exact "Y", after trimming, counts as selected.
                If Trim(.Item(i, 0) & "") = "Y" Then
                    TxtLotTotPcsSele.Text = Val(TxtLotTotPcsSele.Text) + Val(.Item(i, 16) & "")
                    TxtLotTotWeightSele.Text = Format(Val(TxtLotTotWeightSele.Text) + Val(.Item(i, 17) & ""), "0.000")
                    TxtLotTotAmountSele.Text = Format(Val(TxtLotTotAmountSele.Text) + Val(.Item(i, 18) & ""), "0.00")
                End If
            Next

        End With
    End Sub

    ''' <summary>
    ''' Has no body, so editing the weight total triggers nothing.
    ''' </summary>
    Private Sub TxtLotTotWeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotTotWeight.TextChanged

    End Sub

    Private Sub TxtCreditDays_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCreditDays.TextChanged

    End Sub

    Private Sub CboTypeLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTypeLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTypeLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTypeLot.KeyDown
        ' Escape hides FrameLot without saving or clearing any field, so the values remain when
        ' the frame is shown again.
        If e.KeyCode = Keys.Escape Then
            FrameLot.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            ' A blank type shows a message and leaves focus here, so the chain cannot move on to
            ' the wastage combo.
            If Trim(CboTypeLot.Text) = "" Then
                MsgBox("Fill Type") : Exit Sub
            End If
            CboWasLot.Focus()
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
        ' The same blank check as the type combo applies here. This field moves to the wastage
        ' text box.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboWasLot.Text) = "" Then
                MsgBox("Fill Wastage Type") : Exit Sub
            End If
            TxtWasLot.Focus()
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

    ''' <summary>
    ''' A blank MC type blocks the step to the MC text box.
    ''' </summary>
    Private Sub CboMCLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMCLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMCLot.Text) = "" Then
                MsgBox("Fill MC Type") : Exit Sub
            End If
            TxtMCLot.Focus()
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

    ''' <summary>
    ''' A blank HM type blocks the step to the HM text box.
    ''' </summary>
    Private Sub CboHMLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHMLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboHMLot.Text) = "" Then
                MsgBox("Fill HM Type") : Exit Sub
            End If
            TxtHMLot.Focus()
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

    ''' <summary>
    ''' The wastage text box has no check of its own; Enter always moves on to the MC combo.
    ''' </summary>
    Private Sub TxtWasLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasLot.KeyDown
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

    ''' <summary>
    ''' The MC text box is not checked; Enter moves on to the HM combo.
    ''' </summary>
    Private Sub TxtMCLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCLot.KeyDown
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

    ''' <summary>
    ''' The HM text box is not checked; Enter moves on to purity.
    ''' </summary>
    Private Sub TxtHMLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMLot.KeyDown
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
            ' A purity that is blank, non-numeric, zero or negative reads as 0 or less. This only
            ' warns: answering Yes still moves to the rate box, and answering No keeps focus on
            ' purity.
            If Val(TxtPurityLot.Text) <= 0 Then
                If MsgBox("Invalid Purity. Are You Allow", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Raman") = vbNo Then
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
        If e.KeyCode = Keys.Enter Then
            ' The combo checks run again because focus can reach the rate box by mouse or Tab
            ' without passing through their Enter handlers. Each failure sends focus back to the
            ' blank combo so the chain can be resumed from there.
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

            ' Val turns blank or non-numeric text into 0, so those cases are rejected along with a
            ' literal zero. Focus stays on the rate box.
            If Val(TxtRateLot.Text) = 0 Then
                MsgBox("Invalid Rate") : Exit Sub
            End If

            ' SaveLotPC runs only on Yes. Answering No shows "Failed" and saves nothing, and all
            ' the panel's fields keep their values.
            If MsgBox("Do You Want UpDate", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Raman") = vbYes Then
                SaveLotPC()
            Else
                MsgBox("Failed")
            End If

        End If
    End Sub
End Class
