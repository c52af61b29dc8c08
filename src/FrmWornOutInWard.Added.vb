' More handlers of FrmWornOutInWard's fields: Enter moves
' along the product, branch, counter, size and lot fields as the screen's other fields do, the
' lot and balance fields take no stray typing, a caption's click goes to its field, and the tag
' inward print (SKPrintB) draws the lines RecPrint1 has put in MsfSales with their totals and tax.
Partial Public Class FrmWornOutInWard
    Inherits System.Windows.Forms.Form

    Private Sub NextField_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown, CboSubProName.KeyDown, CboBranch.KeyDown, CboPCounter.KeyDown, CboSize.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If sender Is CboProName Then
            CboSubProName.Focus()
        ElseIf sender Is CboSubProName Then
            CboBranch.Focus()
        ElseIf sender Is CboBranch Then
            CboPCounter.Focus()
        ElseIf sender Is CboPCounter Then
            CboSize.Focus()
        Else
            CboLot.Focus()
        End If
    End Sub

    ''' <summary>A lot is a number: only digits and editing keys are taken.</summary>
    Private Sub CboLot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboLot.KeyPress
        If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub CboLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>A lot picked from the list is read as Enter reads it.</summary>
    Private Sub CboLot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.SelectedIndexChanged
        If CboLot.Focused Then CboLot_KeyDown(CboLot, E1)
    End Sub

    Private Sub TxtBalPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalPcs.KeyPress
        e.Handled = True
    End Sub

    Private Sub Caption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click, Label5.Click, Label11.Click
        If sender Is Label1 Then TxtGrsWt.Focus() Else If sender Is Label5 Then TxtPcs.Focus() Else TxtRate.Focus()
    End Sub

    Private Sub Figures_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.TextChanged, TxtPcs.TextChanged, TxtRate.TextChanged
    End Sub

    ''' <summary>
    ''' One page of the print: the heading, each line of MsfSales from PresentLine on, and after the
    ''' last line the totals and the tax lines; further pages follow while lines remain.
    ''' </summary>
    Private Sub SKPrintB_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrintB.PrintPage
        Dim Fnt As New Font("Courier New", 9)
        Dim Y As Single = e.MarginBounds.Top
        Dim H As Single = Fnt.GetHeight(e.Graphics)
        Dim Say As Action(Of String) = Sub(Text)
                                           e.Graphics.DrawString(Text, Fnt, Brushes.Black, e.MarginBounds.Left, Y)
                                           Y += H
                                       End Sub
        Say(Space(30) & PrnHead)
        Say(LSet("Description", 24) & RSet("Pcs", 6) & RSet("Weight", 11) & RSet("NetWt", 11) & RSet("PureWt", 11) & RSet("Amount", 13))
        Say(New String("-"c, 76))
        With MsfSales
            If PresentLine < 1 Then PresentLine = 1
            Do While PresentLine < .Rows.Count And Y < e.MarginBounds.Bottom - 6 * H
                Say(LSet(Trim(.Item(PresentLine, "PName") & ""), 24) & RSet(Val(.Item(PresentLine, "Pieces") & ""), 6) & RSet(Format(Val(.Item(PresentLine, "Weights") & ""), "0.000"), 11) & _
                    RSet(Format(Val(.Item(PresentLine, "NetWeight") & ""), "0.000"), 11) & RSet(Format(Val(.Item(PresentLine, "PureWeights") & ""), "0.000"), 11) & RSet(Format(Val(.Item(PresentLine, "Amount") & ""), "0.00"), 13))
                TotQty += Val(.Item(PresentLine, "Pieces") & "") : TotWt += Val(.Item(PresentLine, "Weights") & "")
                TotPureWt += Val(.Item(PresentLine, "PureWeights") & "") : TotAmountB += Val(.Item(PresentLine, "Amount") & "")
                PresentLine += 1 : PrintedLine += 1
            Loop
            e.HasMorePages = PresentLine < .Rows.Count
        End With
        If Not e.HasMorePages Then
            Say(New String("-"c, 76))
            Say(LSet("Total", 24) & RSet(TotQty, 6) & RSet(Format(TotWt, "0.000"), 11) & Space(11) & RSet(Format(TotPureWt, "0.000"), 11) & RSet(Format(TotAmountB, "0.00"), 13))
            If TaxArray IsNot Nothing Then
                For Each Line As String In TaxArray
                    If Trim(Line & "") <> "" Then Say(Line)
                Next
            End If
        End If
    End Sub
End Class
