' Keeps the stone and diamond totals of the tag entry form in step with the LstAdd list, and
' checks typed pieces and gross weight against the chosen lot's balance. It also reads an operator
' password as encoded keystrokes, then looks it up before the lot combo can be used. Str_Names is
' cleared on focus and built up in TxtOper_Pass_KeyDown. Enter copies it into TxtOper_Pass and
' queries the operator table, which sets StrPass, lblUserName and lblUserCode. TxtOper_Pass_Leave
' repeats the lookup only while StrPass is True. lblUserCode and EntMode then govern edits such as
' the gross-weight keypress rule.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Imaging.ImageAttributes
Imports AForge
Imports AForge.Math
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports System.Drawing.Drawing2D

Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds every total from scratch on each call, so it can run after any add or delete. Rows
    ''' whose column 10 is "D" go to the diamond boxes, and any other value, blank included, goes to
    ''' the stone boxes. Columns used: 3 pieces, 4 weight, 7 amount, 13 WtTot, 14 WtCt, 15 WtGm.
    ''' </summary>
    Private Sub Calc()
        Dim I As Integer
        With LstAdd
            TxtTotStAmt.Text = 0
            TxtTotDiaAmt.Text = 0
            TxtTotDiaWt.Text = 0
            TxtTotStWt.Text = 0
            TxtTotDiaPcs.Text = 0
            TxtTotStPcs.Text = 0
            TxtTotDiaWtCt.Text = 0
            TxtTotStWtCt.Text = 0
            TxtTotDiaWtTot.Text = 0
            TxtTotStWtTot.Text = 0
            TxtTotStWtGm.Text = 0
            TxtTotDiaWtGm.Text = 0
            ' The running sums are kept in the text boxes themselves and re-read with Val. For
            ' example, a "D" row with weight 0.5 and another row with weight 1.25 leave
            ' TxtTotDiaWt at 0.5 and TxtTotStWt at 1.25.
            For I = 0 To .Items.Count - 1
                If UCase(Trim(.Items.Item(I).SubItems(10).Text)) = "D" Then
                    TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(.Items.Item(I).SubItems(4).Text)
                    TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(.Items.Item(I).SubItems(7).Text)
                    TxtTotDiaPcs.Text = Val(TxtTotDiaPcs.Text) + Val(.Items.Item(I).SubItems(3).Text)
                    TxtTotDiaWtCt.Text = Val(TxtTotDiaWtCt.Text) + Val(.Items.Item(I).SubItems(14).Text)
                    TxtTotDiaWtGm.Text = Val(TxtTotDiaWtGm.Text) + Val(.Items.Item(I).SubItems(15).Text)
                    TxtTotDiaWtTot.Text = Val(TxtTotDiaWtTot.Text) + Val(.Items.Item(I).SubItems(13).Text)
                Else
                    TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(.Items.Item(I).SubItems(4).Text)
                    TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(.Items.Item(I).SubItems(7).Text)
                    TxtTotStPcs.Text = Val(TxtTotStPcs.Text) + Val(.Items.Item(I).SubItems(3).Text)
                    TxtTotStWtCt.Text = Val(TxtTotStWtCt.Text) + Val(.Items.Item(I).SubItems(14).Text)
                    TxtTotStWtGm.Text = Val(TxtTotStWtGm.Text) + Val(.Items.Item(I).SubItems(15).Text)
                    TxtTotStWtTot.Text = Val(TxtTotStWtTot.Text) + Val(.Items.Item(I).SubItems(13).Text)
                End If
            Next
            ' A total of zero or less is shown blank rather than 0. Weights are shown to three
            ' decimals, so 1.23456 becomes "1.235". Amounts get two decimals and pieces are left
            ' unformatted.
            If Val(TxtTotStWt.Text) > 0 Then : TxtTotStWt.Text = Format(Val(Format(Val(TxtTotStWt.Text), "0.000")), "0.000") : Else : TxtTotStWt.Text = "" : End If
            If Val(TxtTotStWtCt.Text) > 0 Then : TxtTotStWtCt.Text = Format(Val(Format(Val(TxtTotStWtCt.Text), "0.000")), "0.000") : Else : TxtTotStWtCt.Text = "" : End If
            If Val(TxtTotStWtGm.Text) > 0 Then : TxtTotStWtGm.Text = Format(Val(Format(Val(TxtTotStWtGm.Text), "0.000")), "0.000") : Else : TxtTotStWtGm.Text = "" : End If
            If Val(TxtTotStPcs.Text) > 0 Then : TxtTotStPcs.Text = Val(TxtTotStPcs.Text) : Else : TxtTotStPcs.Text = "" : End If
            If Val(TxtTotDiaPcs.Text) > 0 Then : TxtTotDiaPcs.Text = Val(TxtTotDiaPcs.Text) : Else : TxtTotDiaPcs.Text = "" : End If
            If Val(TxtTotDiaWt.Text) > 0 Then : TxtTotDiaWt.Text = Format(Val(Format(Val(TxtTotDiaWt.Text), "0.000")), "0.000") : Else : TxtTotDiaWt.Text = "" : End If
            If Val(TxtTotDiaWtCt.Text) > 0 Then : TxtTotDiaWtCt.Text = Format(Val(Format(Val(TxtTotDiaWtCt.Text), "0.000")), "0.000") : Else : TxtTotDiaWtCt.Text = "" : End If
            If Val(TxtTotDiaWtGm.Text) > 0 Then : TxtTotDiaWtGm.Text = Format(Val(Format(Val(TxtTotDiaWtGm.Text), "0.000")), "0.000") : Else : TxtTotDiaWtGm.Text = "" : End If
            If Val(TxtTotStAmt.Text) > 0 Then : TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00") : Else : TxtTotStAmt.Text = "" : End If
            If Val(TxtTotDiaAmt.Text) > 0 Then : TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00") : Else : TxtTotDiaAmt.Text = "" : End If

        End With
    End Sub

    Private Sub TxtPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPcs.KeyPress
        ' Only digits, backspace and the decimal point reach the box; setting Handled swallows
        ' every other character.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = Keys.Back And Not e.KeyChar = "." Then e.Handled = True
    End Sub


    Private Sub TxtPcs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPcs.Leave
        Call BackColorSk(sender, 0)

        ' The piece check runs only when a lot above 0 is chosen, and it only warns in EntMode 1.
        ' With a lot balance of 5 pieces, entering 6 shows the message and returns focus.
        If Val(CboLot.Text) > 0 Then
            If Val(TxtBalPcs.Text) < Val(TxtPcs.Text) And EntMode = 1 Then
                MsgBox("Pieces Exceed Lot Pieces")
                TxtPcs.Focus()
            Else
            End If
        Else
        End If
    End Sub

    Private Sub TxtPcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPcs.TextChanged
    End Sub


    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub TxtRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub


    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub TxtGrsWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtGrsWt.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = Keys.Back And Not e.KeyChar = "." Then e.Handled = True
        ' In EntMode 2, a user without the SK24 right, read from lblUserCode, cannot type in the
        ' weight box at all.
        If Not conset.SKAccess("SK24", Val(lblUserCode.Text)) And EntMode = 2 Then e.Handled = True

    End Sub
    Private Sub TxtGrsWt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Leave
        Call BackColorSk(sender, 0)

        Dim RSC As SqlDataReader
        ' Weight checks apply only when a lot above 0 is chosen.
        If Val(CboLot.Text) > 0 Then
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                ' For these company codes the limit is the lot balance, plus EGrsWt in EntMode 2.
                ' The sum is rounded to three decimals, and the check is skipped when TxtLotWt is
                ' 0.
                If Val(Format(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)), "0.000")) < Val(TxtGrsWt.Text) And Not Val(TxtLotWt.Text) = 0 Then
                    ' The metal is taken from the product of the subproduct whose code follows the
                    ' backtick in CboSubProName.
                    RSC = conset.SKDATA("select * From Product where procode=(select top 1 procode from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ") ", MainCon)
                    If RSC.Read Then
                        ' Metal "S" allows up to 1.5 above the limit after a Yes/No prompt, and
                        ' anything beyond that is refused. For example, with a balance of 10, a
                        ' weight of 11 asks and 11.6 is refused.
                        If UCase(Trim(RSC("Metal") & "")) = "S" Then
                            If Val(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)) + 1.5) < Val(TxtGrsWt.Text) Then
                                MsgBox("Weight Exceed Lot Balance Weight")
                                TxtGrsWt.Focus()
                            ElseIf MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", MsgBoxStyle.YesNo, "A.Anand") = MsgBoxResult.No Then
                                TxtGrsWt.Focus()
                            Else
                            End If
                        Else
                            ' Other metals get a margin of 0.1. With a balance of 10, a weight of
                            ' 10.05 asks and 10.2 is refused.
                            If Val(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)) + 0.1) < Val(TxtGrsWt.Text) Then
                                MsgBox("Weight Exceed Lot Balance Weight")
                                TxtGrsWt.Focus()
                            ElseIf MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", MsgBoxStyle.YesNo, "A.Anand") = MsgBoxResult.No Then
                                TxtGrsWt.Focus()
                            Else
                            End If
                        End If
                    Else
                        ' When the subproduct leads to no product, only a message is shown and
                        ' focus moves on.
                        MsgBox("Product MisMatch")
                    End If
                    RSC.Close()
                Else
                End If
            Else
                ' Other company codes check only in EntMode 1, with no margin, and any excess can
                ' be accepted at the prompt.
                If Val(TxtBalWt.Text) < Val(TxtGrsWt.Text) And EntMode = 1 Then
                    If MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", MsgBoxStyle.YesNo, "A.Anand") = MsgBoxResult.No Then
                        TxtGrsWt.Focus()
                    Else

                    End If
                Else
                End If
            End If


        Else

        End If
    End Sub

    Private Sub TxtGrsWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGrsWt.TextChanged

    End Sub

    Private Sub TxtOper_Pass_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        ' Clearing the buffer on focus means each visit to the box starts a new password.
        Str_Names = ""
    End Sub

    Private Sub TxtOper_Pass_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter with an empty buffer only clears StrPass; the operator labels keep their old
            ' values.
            If Trim(Str_Names) = "" Then
                StrPass = False
            Else
                ' The box text is replaced with the encoded buffer, so the lookup and the later
                ' Leave check both use the encoded characters. The value goes in as a parameter,
                ' not by string joining.
                TxtOper_Pass.Text = Str_Names
                Str_Names = Nothing
                MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
                MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
                ' State is nonzero once the shared connection is open, and closing it first lets
                ' Open succeed.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' The first matching operator gives the name and code shown, and a match is what
                ' enables CboLot.
                If MainForm.RSS.Read Then
                    lblUserName.Text = MainForm.RSS("OperName")
                    lblUserCode.Text = MainForm.RSS("Oper_Code")
                    StrPass = True
                    CboLot.Enabled = True
                    CboLot.Focus()
                Else
                    MsgBox("Invalid Password")
                    lblUserName.Text = ""
                    lblUserCode.Text = ""
                    StrPass = False
                    TxtOper_Pass.Focus()
                End If
                MainForm.RSS.Close()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape discards the password state and sends focus to the add button.
            StrPass = False
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            CmdAdd.Focus()
        ElseIf e.KeyCode = Keys.Back Then
            ' The length guard keeps Mid from being called with a length of -1 on an empty buffer.
            If Len(Str_Names) > 0 Then Str_Names = Mid(Str_Names, 1, Len(Str_Names) - 1)
        ElseIf e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
        Else
            Dim strnames As String
            ' Key codes 48 to 57, the digit row, are shifted by 186 and all other keys by 138, and
            ' the result is appended as a character. For example, key A (65) adds Chr(203) and key
            ' 1 (49) adds Chr(235).
            If e.KeyCode > 47 And e.KeyCode < 58 Then
                strnames = (e.KeyCode) + 138 + 48
            Else
                strnames = (e.KeyCode) + 138
            End If
            Str_Names = Str_Names + Chr(strnames)
        End If
    End Sub
    ''' <summary>
    ''' Paints a vertical gradient, white at the top to blue at the bottom, into a new bitmap the
    ''' size of the button and uses it as the background. Pattern 1 gives a deeper blue with white
    ''' text, and any other value gives a lighter blue with blue text.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Integer)
        With Str
            Dim myBMP As Bitmap
            Dim myGraphics As Graphics
            Dim c1, c2 As Color
            Dim rect As Rectangle
            Dim gBrush As Drawing2D.LinearGradientBrush
            myBMP = New Bitmap(.Width, .Height, Imaging.PixelFormat.Format32bppArgb)
            myGraphics = Graphics.FromImage(myBMP)
            c1 = Color.FromArgb(0, 155, 255)
            c2 = Color.FromArgb(0, 155, 255)
            If Pattern = 1 Then
                c1 = Color.FromArgb(255, 255, 255)
                c2 = Color.FromArgb(0, 0, 255)
                .ForeColor = Color.White
            Else
                c1 = Color.FromArgb(255, 255, 255)
                c2 = Color.FromArgb(0, 155, 255)
                .ForeColor = Color.Blue
            End If

            rect = .DisplayRectangle
            ' The brush and graphics are disposed once the fill is done, because the bitmap keeps
            ' the drawn pixels.
            gBrush = New Drawing2D.LinearGradientBrush(rect, c1, c2, Drawing2D.LinearGradientMode.Vertical)
            myGraphics.FillRectangle(gBrush, rect)
            gBrush.Dispose()
            myGraphics.Dispose()
            ' The old background bitmap is disposed only after the new one is set, so repeated
            ' repaints do not pile up images. Clearing Image leaves only the gradient showing.
            Dim OldImage As Image = .BackgroundImage
            .BackgroundImage = myBMP
            If OldImage IsNot Nothing Then OldImage.Dispose()
            .Image = Nothing
        End With
    End Sub
    ''' <summary>
    ''' Each listed button gets pattern 0, the lighter style.
    ''' </summary>
    Private Sub ButtonColors()
        DrawcolorButton(Me.CmdAdd, 0)
        DrawcolorButton(Me.cmdCamara, 0)
        DrawcolorButton(Me.cmdCloseCamara, 0)
        DrawcolorButton(Me.CmdDelete, 0)
        DrawcolorButton(Me.CmdEdit, 0)
        DrawcolorButton(Me.CmdExit, 0)
        DrawcolorButton(Me.cmdFile, 0)
        DrawcolorButton(Me.cmdLot, 0)
        DrawcolorButton(Me.cmdMain, 0)
        DrawcolorButton(Me.cmdphotoclear, 0)
        DrawcolorButton(Me.CmdSave, 0)
        DrawcolorButton(Me.cmdSnap, 0)
        DrawcolorButton(Me.CmdView, 0)
        DrawcolorButton(Me.Button1, 0)
        DrawcolorButton(Me.Button2, 0)
        DrawcolorButton(Me.Button3, 0)
    End Sub
    ''' <summary>
    ''' Str is declared as Object, so BackColor is bound at run time and works for any control
    ''' passed in. Pattern 1 gives the aqua used on focus, and any other value restores white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboLot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboLot.KeyPress
        If Not StrPass Then e.Handled = False
    End Sub

    Private Sub CboLot_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboLot.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboLot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboLot.SelectedIndexChanged

    End Sub

    Private Sub TxtOper_Pass_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        Call BackColorSk(sender, 0)

        ' Repeats the operator lookup on leaving, but only after a successful Enter. A failed
        ' match clears the labels, disables CboLot and returns focus to the password box.
        If StrPass Then
            MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                CboLot.Focus()
            Else
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                CboLot.Enabled = False
                TxtOper_Pass.Focus()
            End If
            MainForm.RSS.Close()
        End If
    End Sub

    Private Sub CboPCounter_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    ''' <summary>
    ''' Enter sends focus to the first of product, subproduct or tag type that is blank or whose
    ''' flag (BooProName, BooSubProName, BooTagtype) is False. When all three are set, focus goes to
    ''' the pieces box.
    ''' </summary>
    Private Sub CboPCounter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboPCounter.Text) = "" Then MsgBox("Fill Product Counter") : Exit Sub
            If Not BooProName Or Trim(CboProName.Text) = "" Then
                ' Before focus moves to the product combo, its list is narrowed to active products
                ' on the counter whose code follows the backtick. Counter code 0 or no backtick
                ' code lists every active product.
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and isnull(PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "", MainCon, "", 1)
                Else
                    CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' ", MainCon, "", 1)
                End If
                CboProName.Focus()
            ElseIf Not BooSubProName Or Trim(CboSubProName.Text) = "" Then
                CboSubProName.Focus()
            ElseIf Not BooTagtype Or Trim(CboTagType.Text) = "" Then
                CboTagType.Focus()
            Else
                TxtPcs.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the active counters, sorted by name.
            CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
        ' As on the other combos, F4 opens the drop-down as soon as branch gets focus.
        SendKeys.Send("{F4}")

    End Sub


End Class
