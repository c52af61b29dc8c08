' Builds a yellow totals row at the foot of the LstAdd list and drives Enter-key entry for the lot
' fields. Pressing Enter in TxtTotPC turns a purchase total into a per-unit figure in TxtPc,
' choosing the divisor by the first letter of CboTypeLot. It then hands the same key event to
' TxtPc_KeyDown, so Enter in either box ends in FillData. Enter in CboProductGroup reloads
' CboProName, filtered by the group code typed after a backtick, and moves focus there; F1 reloads
' the group list itself. Focus handlers pass 1 to BackColorSk when a control is entered and 0 when
' it is left, and only four controls here have the entering half.
Partial Public Class frmLot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one extra row to LstAdd and fills chosen columns with the sum of that column over
    ''' every row above it. Every existing row is summed, so the list should hold only data rows
    ''' when this runs.
    ''' </summary>
    Private Sub TotalShow()
        Dim oFont As System.Drawing.Font
        Dim i As Integer
        With Me.LstAdd
            ' An empty list gets no totals row at all.
            If .Items.Count > 0 Then
                .Items.Add("")
                ' Adding 44 blank subitems gives the new row indices 0 to 44, so every index the
                ' summing loop touches below, up to 43, exists.
                For I = 0 To 43
                    .Items(.Items.Count - 1).SubItems.Add(I).Text = ""
                Next
                .Items(.Items.Count - 1).BackColor = Color.Yellow
                oFont = New Font("BebasNeue-Bold", 11, FontStyle.Bold)
                .Items(.Items.Count - 1).Font = oFont
                ' Stops at Count - 2 so the new totals row is not added to itself. Its cells start
                ' as "", which Val reads as 0. Each step re-reads the running total from the cell
                ' text, adds Val of the same column in row I, and writes it back.
                For I = 0 To .Items.Count - 2
                    ' Columns 3 to 5, 7, 10 to 17, 25 to 28 and 31 to 38 are summed as plain
                    ' numbers with no fixed format.
                    .Items(.Items.Count - 1).SubItems(3).Text = Val(.Items(.Items.Count - 1).SubItems(3).Text) + Val(.Items(I).SubItems(3).Text)
                    .Items(.Items.Count - 1).SubItems(4).Text = Val(.Items(.Items.Count - 1).SubItems(4).Text) + Val(.Items(I).SubItems(4).Text)
                    .Items(.Items.Count - 1).SubItems(5).Text = Val(.Items(.Items.Count - 1).SubItems(5).Text) + Val(.Items(I).SubItems(5).Text)
                    .Items(.Items.Count - 1).SubItems(7).Text = Val(.Items(.Items.Count - 1).SubItems(7).Text) + Val(.Items(I).SubItems(7).Text)
                    .Items(.Items.Count - 1).SubItems(10).Text = Val(.Items(.Items.Count - 1).SubItems(10).Text) + Val(.Items(I).SubItems(10).Text)
                    .Items(.Items.Count - 1).SubItems(11).Text = Val(.Items(.Items.Count - 1).SubItems(11).Text) + Val(.Items(I).SubItems(11).Text)
                    .Items(.Items.Count - 1).SubItems(12).Text = Val(.Items(.Items.Count - 1).SubItems(12).Text) + Val(.Items(I).SubItems(12).Text)
                    .Items(.Items.Count - 1).SubItems(13).Text = Val(.Items(.Items.Count - 1).SubItems(13).Text) + Val(.Items(I).SubItems(13).Text)
                    .Items(.Items.Count - 1).SubItems(14).Text = Val(.Items(.Items.Count - 1).SubItems(14).Text) + Val(.Items(I).SubItems(14).Text)
                    .Items(.Items.Count - 1).SubItems(15).Text = Val(.Items(.Items.Count - 1).SubItems(15).Text) + Val(.Items(I).SubItems(15).Text)
                    .Items(.Items.Count - 1).SubItems(16).Text = Val(.Items(.Items.Count - 1).SubItems(16).Text) + Val(.Items(I).SubItems(16).Text)
                    .Items(.Items.Count - 1).SubItems(17).Text = Val(.Items(.Items.Count - 1).SubItems(17).Text) + Val(.Items(I).SubItems(17).Text)
                    ' Columns 18 and 19 keep three decimals. The rounding is applied at every step
                    ' because the formatted text is re-read, e.g. 1.25 then 0.5 gives "1.250" then
                    ' "1.750".
                    .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(18).Text) + Val(.Items(I).SubItems(18).Text), "0.000")
                    .Items(.Items.Count - 1).SubItems(19).Text = Format(Val(.Items(.Items.Count - 1).SubItems(19).Text) + Val(.Items(I).SubItems(19).Text), "0.000")
                    ' Columns 21 and 22 keep two decimals in the same running way.
                    .Items(.Items.Count - 1).SubItems(21).Text = Format(Val(.Items(.Items.Count - 1).SubItems(21).Text) + Val(.Items(I).SubItems(21).Text), "0.00")
                    .Items(.Items.Count - 1).SubItems(22).Text = Format(Val(.Items(.Items.Count - 1).SubItems(22).Text) + Val(.Items(I).SubItems(22).Text), "0.00")
                    ' Column 23 carries the label, set again on each pass. Columns not named in
                    ' this loop, such as 6, 8, 9, 20, 24, 29, 30 and 41, stay blank.
                    .Items(.Items.Count - 1).SubItems(23).Text = "TOTAL"
                    .Items(.Items.Count - 1).SubItems(25).Text = Val(.Items(.Items.Count - 1).SubItems(25).Text) + Val(.Items(I).SubItems(25).Text)
                    .Items(.Items.Count - 1).SubItems(26).Text = Val(.Items(.Items.Count - 1).SubItems(26).Text) + Val(.Items(I).SubItems(26).Text)
                    .Items(.Items.Count - 1).SubItems(27).Text = Val(.Items(.Items.Count - 1).SubItems(27).Text) + Val(.Items(I).SubItems(27).Text)
                    .Items(.Items.Count - 1).SubItems(28).Text = Val(.Items(.Items.Count - 1).SubItems(28).Text) + Val(.Items(I).SubItems(28).Text)
                    .Items(.Items.Count - 1).SubItems(31).Text = Val(.Items(.Items.Count - 1).SubItems(31).Text) + Val(.Items(I).SubItems(31).Text)
                    .Items(.Items.Count - 1).SubItems(32).Text = Val(.Items(.Items.Count - 1).SubItems(32).Text) + Val(.Items(I).SubItems(32).Text)
                    .Items(.Items.Count - 1).SubItems(33).Text = Val(.Items(.Items.Count - 1).SubItems(33).Text) + Val(.Items(I).SubItems(33).Text)
                    .Items(.Items.Count - 1).SubItems(34).Text = Val(.Items(.Items.Count - 1).SubItems(34).Text) + Val(.Items(I).SubItems(34).Text)
                    .Items(.Items.Count - 1).SubItems(35).Text = Val(.Items(.Items.Count - 1).SubItems(35).Text) + Val(.Items(I).SubItems(35).Text)
                    .Items(.Items.Count - 1).SubItems(36).Text = Val(.Items(.Items.Count - 1).SubItems(36).Text) + Val(.Items(I).SubItems(36).Text)
                    .Items(.Items.Count - 1).SubItems(37).Text = Val(.Items(.Items.Count - 1).SubItems(37).Text) + Val(.Items(I).SubItems(37).Text)
                    .Items(.Items.Count - 1).SubItems(38).Text = Val(.Items(.Items.Count - 1).SubItems(38).Text) + Val(.Items(I).SubItems(38).Text)


                    ' Columns 39 and 40 repeat the three-decimal pattern and 42 and 43 the
                    ' two-decimal one. Column 41 is left out.
                    .Items(.Items.Count - 1).SubItems(39).Text = Format(Val(.Items(.Items.Count - 1).SubItems(39).Text) + Val(.Items(I).SubItems(39).Text), "0.000")
                    .Items(.Items.Count - 1).SubItems(40).Text = Format(Val(.Items(.Items.Count - 1).SubItems(40).Text) + Val(.Items(I).SubItems(40).Text), "0.000")
                    .Items(.Items.Count - 1).SubItems(42).Text = Format(Val(.Items(.Items.Count - 1).SubItems(42).Text) + Val(.Items(I).SubItems(42).Text), "0.00")
                    .Items(.Items.Count - 1).SubItems(43).Text = Format(Val(.Items(.Items.Count - 1).SubItems(43).Text) + Val(.Items(I).SubItems(43).Text), "0.00")

                Next
            End If
        End With
    End Sub
    Private Sub TxtTotPC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotPC.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Only the Enter key does anything here.
    ''' </summary>
    Private Sub TxtTotPC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotPC.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' With no lot type chosen, a positive total is refused and focus goes back to the type
            ' combo. A zero or blank total skips the division and goes straight on to TxtPc
            ' handling.
            If Trim(CboTypeLot.Text) = "" Then
                If Val(TxtTotPC.Text) > 0 Then MsgBox("Invalid Selection") : CboTypeLot.Focus() : Exit Sub
                TxtPc_KeyDown(TxtPc, e)
            Else
                ' With a lot type chosen, a total that Val reads as 0 is refused before any
                ' division.
                If Val(TxtTotPC.Text) = 0 Then MsgBox("Invlaid Purchase Total") : Exit Sub
                ' The first letter of the trimmed lot type picks the divisor: pieces for "P",
                ' TxtRateId for "R" and gross weight for "G". For example, a total of 1500 with
                ' "P" and 4 pieces gives TxtPc "375.00".
                If Mid(Trim(CboTypeLot.Text), 1, 1) = "P" Then
                    TxtPc.Text = Format(Val(TxtTotPC.Text) / Val(TxtPieces.Text), "0.00")
                ElseIf Mid(Trim(CboTypeLot.Text), 1, 1) = "R" Then
                    TxtPc.Text = Format(Val(TxtTotPC.Text) / Val(TxtRateId.Text), "0.00")
                ElseIf Mid(Trim(CboTypeLot.Text), 1, 1) = "G" Then
                    TxtPc.Text = Format(Val(TxtTotPC.Text) / Val(TxtGrossWt.Text), "0.00")
                Else
                    ' Any other first letter divides by pieces, the same as "P".
                    TxtPc.Text = Format(Val(TxtTotPC.Text) / Val(TxtPieces.Text), "0.00")
                End If
                ' Passes on the original event, whose KeyCode is Enter, so TxtPc_KeyDown goes on
                ' to FillData.
                TxtPc_KeyDown(TxtPc, e)
            End If

        End If
    End Sub
    Private Sub TxtTotPC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotPC.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotPC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotPC.TextChanged

    End Sub
    Private Sub TxtPc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPc.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter here calls FillData. TxtTotPC_KeyDown also reaches this handler directly.
    ''' </summary>
    Private Sub TxtPc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPc.KeyDown
        If e.KeyCode = Keys.Enter Then
            FillData()
        End If
    End Sub
    Private Sub TxtPc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPc.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLotNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLotNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtLotNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotNo.TextChanged

    End Sub
    Private Sub TxtRateId_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRateId_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.TextChanged

    End Sub

    Private Sub TxtGrossWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrossWt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtGrossWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrossWt.TextChanged

    End Sub
    Private Sub TxtDiaCt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaCt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDiaCt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaCt.TextChanged

    End Sub
    Private Sub TxtDiaWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaWt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDiaWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaWt.TextChanged

    End Sub
    Private Sub TxtDiaAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaAmount.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtDiaAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaAmount.TextChanged

    End Sub
    Private Sub TxtStCt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStCt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtStCt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStCt.TextChanged

    End Sub
    Private Sub TxtStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStWt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtStWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStWt.TextChanged

    End Sub
    Private Sub TxtStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtStAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.TextChanged

    End Sub
    Private Sub CboTypeLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTypeLot.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboTypeLot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTypeLot.SelectedIndexChanged

    End Sub
    Private Sub TxtPc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPc.TextChanged

    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub
    Private Sub CboProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductGroup.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' On Enter, the product list is rebuilt for the group in this combo. On F1, the group list
    ''' itself is reloaded and opened.
    ''' </summary>
    Private Sub CboProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim FilProdGrpCode As String = ""
            If Trim(CboProductGroup.Text) <> "" Then
                ' A group filter is added only when the text holds a backtick. Otherwise every
                ' active product is listed.
                If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                    ' Takes the text after the first backtick and keeps only its leading number
                    ' through Val, so "Rings`12" adds " and ProductGroupCode=12 ". If no number
                    ' follows the backtick, Val gives 0.
                    FilProdGrpCode = FilProdGrpCode + " and ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & " "
                End If
            End If
            ' isnull(active,'')<>'N' keeps rows whose active is null or anything but 'N'. The
            ' nolock hint reads Product without taking shared locks. The filled combo is assigned
            ' back to CboProName.
            CboProName = conset.FillComboBox1(CboProName, "select ProName Name,Procode Code from Product with (nolock) where isnull(active,'')<>'N' " + FilProdGrpCode + " order by Name", conset.MainCon, "", 1)
            CboProName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The filter string stays empty here, so every active group is listed, ordered by
            ' name.
            Dim FilProdGrpCode As String = ""
            CboProductGroup = conset.FillComboBox(CboProductGroup, "select ProductGroup Name,ProductGroupcode Code from ProductGroup with (nolock) where isnull(active,'')<>'N' " + FilProdGrpCode + " order by Name", conset.MainCon, "")
            ' F4 opens the drop-down of the focused combo, showing the reloaded groups at once.
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductGroup.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboProductGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductGroup.SelectedIndexChanged

    End Sub
End Class
