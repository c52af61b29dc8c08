' Manages a lot-entry panel on the form and totals the tagged-item grid. Pressing Enter moves
' focus along a fixed chain: type, wastage type, wastage, MC type, MC, HM type, HM, purity, rate,
' then CmdSave. Each combo step refuses to advance while it is blank. Every field passes 1 to
' BackColorSk when entered and 0 when left. Pressing Enter on purity fills the rate from
' conset.bullionJewel, using the date and metal code of the current MsfTaged row. CalcLot, on its
' own, totals grid columns over all rows and over rows marked "Y".
Imports C1.Win.C1FlexGrid

Partial Public Class FrmTagPCUpdate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Final focus target of the entry chain, reached by pressing Enter in TxtRateLot.
    ''' </summary>
    Public WithEvents CmdSave As System.Windows.Forms.Button

    ''' <summary>
    ''' Clears all eight total boxes first so that each Val below starts from 0; without this, a
    ''' second call would add onto the previous totals. The loop starts at 1, so row 0 is never
    ''' counted. Example: two rows with column 17 values 1.5 and 2.25, only the second marked "Y",
    ''' give TxtLotTotWeight "3.750" and TxtLotTotWeightSele "2.250".
    ''' </summary>
    Private Sub CalcLot()
        TxtLotTotPcs.Text = ""
        TxtLotTotPcsSele.Text = ""
        TxtLotTotWeight.Text = ""
        TxtLotTotWeightSele.Text = ""
        TxtLotTotAmount.Text = ""
        TxtLotTotAmountSele.Text = ""
        TxtTotPc.Text = ""
        TxtTotPCSele.Text = ""
        With MsfTaged
            For i As Integer = 1 To .Rows.Count - 1
                ' Appending "" turns an empty (Nothing) cell into an empty string, which Val reads
                ' as 0. Pieces are written unformatted, while weight uses three decimals and
                ' amount and column 2 use two.
                TxtLotTotPcs.Text = Val(TxtLotTotPcs.Text) + Val(.Item(i, 16) & "")
                ' The running total is reformatted on every pass and read back with Val, so
                ' rounding to three places happens at each step rather than once at the end.
                TxtLotTotWeight.Text = Format(Val(TxtLotTotWeight.Text) + Val(.Item(i, 17) & ""), "0.000")
                TxtLotTotAmount.Text = Format(Val(TxtLotTotAmount.Text) + Val(.Item(i, 18) & ""), "0.00")
                TxtTotPc.Text = Format(Val(TxtTotPc.Text) + Val(.Item(i, 2) & ""), "0.00")
                ' A row counts as selected only when its trimmed column 0 text is exactly
                ' uppercase "Y"; a lowercase "y" is not counted.
                If Trim(.Item(i, 0) & "") = "Y" Then
                    TxtLotTotPcsSele.Text = Val(TxtLotTotPcsSele.Text) + Val(.Item(i, 16) & "")
                    TxtLotTotWeightSele.Text = Format(Val(TxtLotTotWeightSele.Text) + Val(.Item(i, 17) & ""), "0.000")
                    TxtLotTotAmountSele.Text = Format(Val(TxtLotTotAmountSele.Text) + Val(.Item(i, 18) & ""), "0.00")
                    TxtTotPCSele.Text = Format(Val(TxtTotPCSele.Text) + Val(.Item(i, 2) & ""), "0.00")
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Same pattern as every field in the chain: 1 goes to BackColorSk here, and the matching Leave
    ''' handler passes 0.
    ''' </summary>
    Private Sub CboTypeLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTypeLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTypeLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTypeLot.KeyDown
        ' Escape hides FrameLot only from the type combo; no other field in this chain handles
        ' Escape.
        If e.KeyCode = Keys.Escape Then
            FrameLot.Visible = False
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            ' A blank or whitespace-only type shows the message and keeps focus here, so the chain
            ' cannot move on.
            If Trim(CboTypeLot.Text) = "" Then
                MsgBox("Fill Type", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            CboWasLot.Focus()
        End If
    End Sub

    Private Sub CboTypeLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTypeLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTypeLot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTypeLot.SelectedIndexChanged

    End Sub

    Private Sub MsfTaged_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfTaged.Click

    End Sub
    Private Sub CboWasLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWasLot.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Same guard as the type combo; a wastage type is needed before focus reaches TxtWasLot.
    ''' </summary>
    Private Sub CboWasLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWasLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboWasLot.Text) = "" Then
                MsgBox("Fill Wastage Type", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            TxtWasLot.Focus()
        End If
    End Sub

    Private Sub CboWasLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWasLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboWasLot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWasLot.SelectedIndexChanged

    End Sub

    Private Sub CboMCLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMCLot.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Blocks on a blank MC type before moving to TxtMCLot.
    ''' </summary>
    Private Sub CboMCLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMCLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMCLot.Text) = "" Then
                MsgBox("Fill MC Type", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            TxtMCLot.Focus()
        End If

    End Sub

    Private Sub CboMCLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMCLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboMCLot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMCLot.SelectedIndexChanged

    End Sub

    Private Sub CboHMLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHMLot.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Blocks on a blank HM type before moving to TxtHMLot.
    ''' </summary>
    Private Sub CboHMLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHMLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboHMLot.Text) = "" Then
                MsgBox("Fill HM Type", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            TxtHMLot.Focus()
        End If
    End Sub

    Private Sub CboHMLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHMLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboHMLot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHMLot.SelectedIndexChanged

    End Sub

    Private Sub TxtWasLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasLot.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The wastage, MC and HM text boxes move focus on Enter without checking their values.
    ''' </summary>
    Private Sub TxtWasLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboMCLot.Focus()
        End If
    End Sub

    Private Sub TxtWasLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasLot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasLot.TextChanged

    End Sub

    Private Sub TxtMCLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboHMLot.Focus()
        End If
    End Sub

    Private Sub TxtMCLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCLot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCLot.TextChanged

    End Sub

    Private Sub TxtHMLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPurityLot.Focus()
        End If
    End Sub

    Private Sub TxtHMLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMLot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMLot.TextChanged

    End Sub

    Private Sub TxtPurityLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurityLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPurityLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPurityLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Zero, negative or non-numeric purity (Val gives 0) asks for confirmation. Answering
            ' No leaves focus and the rate unchanged; Yes goes on to fetch the rate.
            If Val(TxtPurityLot.Text) <= 0 Then
                If MsgBox("Invalid Purity. Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.Rajan") = MsgBoxResult.No Then Exit Sub
            End If
            ' The metal code in column 29 of the current row is compared case-insensitively: "G"
            ' selects the gold rate code, "S" the silver one, and anything else, including blank,
            ' falls back to the gold code.
            If UCase(Trim(MsfTaged.Item(MsfTaged.Row, 29) & "")) = "G" Then
                ' Column 21 of the current row must parse as a date, or CDate throws. The
                ' rate-code parameter is read as ParamDouble and converted to Integer, then passed
                ' with "SRate". The result is formatted to two decimals, so a returned 6125.5
                ' shows as 6125.50.
                TxtRateLot.Text = Format(Val(conset.bullionJewel(CDate(Trim(MsfTaged.Item(MsfTaged.Row, 21) & "")), CInt(Val(conset.SKPARAMCONTROL("GOLDBULLIONRATECODE", "ParamDouble"))), "SRate")), "0.00")
            ElseIf UCase(Trim(MsfTaged.Item(MsfTaged.Row, 29) & "")) = "S" Then
                ' Same lookup as the gold branch, but it uses the SILVERBULLIONRATECODE parameter.
                TxtRateLot.Text = Format(Val(conset.bullionJewel(CDate(Trim(MsfTaged.Item(MsfTaged.Row, 21) & "")), CInt(Val(conset.SKPARAMCONTROL("SILVERBULLIONRATECODE", "ParamDouble"))), "SRate")), "0.00")
            Else
                TxtRateLot.Text = Format(Val(conset.bullionJewel(CDate(Trim(MsfTaged.Item(MsfTaged.Row, 21) & "")), CInt(Val(conset.SKPARAMCONTROL("GOLDBULLIONRATECODE", "ParamDouble"))), "SRate")), "0.00")
            End If
            ' Focus moves to the filled rate box, where it can be edited before pressing Enter
            ' moves on to save.
            TxtRateLot.Focus()
        End If
    End Sub
    Private Sub TxtPurityLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurityLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPurityLot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurityLot.TextChanged

    End Sub

    Private Sub TxtRateLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateLot.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The rate is not validated here; pressing Enter passes focus straight to CmdSave.
    ''' </summary>
    Private Sub TxtRateLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdSave.Focus()
        End If
    End Sub

End Class
