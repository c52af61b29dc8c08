' Keeps the tag form's running stone totals, checks pieces and gross weight against the lot
' balance, and handles operator login. Calc rebuilds the diamond and other-stone totals from the
' rows in LstAdd. The password box collects shifted key codes in the shared buffer b and looks the
' result up in Operator. A successful login sets StrPass, fills lblUserName and lblUserCode, and
' enables CboLot. The gross-weight key filter reads lblUserCode and EntMode, and so does the
' balance check, which also reads EGrsWt.
Imports System.math
Imports System.Data.SqlClient
Imports Support_Classes
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports AForge.Video.DirectShow
Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form
#Region "Functions"

    ''' <summary>
    ''' Rebuilds all twelve total boxes from scratch, so repeated calls never double count. The
    ''' boxes are used as accumulators through Val, so they must start at 0.
    ''' </summary>
    Private Sub Calc()
        Dim i As Integer = 0
        Dim ryLst As ListView
        ryLst = LstAdd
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
        For i = 0 To ryLst.Items.Count - 1
            ' Column 10 holds the DiaStone flag, and "D" rows go to the diamond totals. Any other
            ' value, blank included, goes to the stone totals. In the rows built by
            ' CmdDelete_Click, column 3 is pieces, 4 is weight, 7 is amount, and 13, 14 and 15 are
            ' the total, carat and gram weights.
            If UCase(Trim(ryLst.Items(i).SubItems(10).Text)) = "D" Then
                TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(ryLst.Items(i).SubItems(4).Text)
                TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(ryLst.Items(i).SubItems(7).Text)
                TxtTotDiaPcs.Text = Val(TxtTotDiaPcs.Text) + Val(ryLst.Items(i).SubItems(3).Text)
                TxtTotDiaWtCt.Text = Val(TxtTotDiaWtCt.Text) + Val(ryLst.Items(i).SubItems(14).Text)
                TxtTotDiaWtGm.Text = Val(TxtTotDiaWtGm.Text) + Val(ryLst.Items(i).SubItems(15).Text)
                TxtTotDiaWtTot.Text = Val(TxtTotDiaWtTot.Text) + Val(ryLst.Items(i).SubItems(13).Text)
            Else
                TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(ryLst.Items(i).SubItems(4).Text)
                TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(ryLst.Items(i).SubItems(7).Text)
                TxtTotStPcs.Text = Val(TxtTotStPcs.Text) + Val(ryLst.Items(i).SubItems(3).Text)
                TxtTotStWtCt.Text = Val(TxtTotStWtCt.Text) + Val(ryLst.Items(i).SubItems(14).Text)
                TxtTotStWtGm.Text = Val(TxtTotStWtGm.Text) + Val(ryLst.Items(i).SubItems(15).Text)
                TxtTotStWtTot.Text = Val(TxtTotStWtTot.Text) + Val(ryLst.Items(i).SubItems(13).Text)
            End If
        Next
        ' Weights are rounded to three decimals, so 0.1254 + 0.2 shows as 0.325. A total of zero
        ' or less is shown as blank rather than 0.
        If Val(TxtTotStWt.Text) > 0 Then TxtTotStWt.Text = Format(Val(Format(Val(TxtTotStWt.Text), "0.000")), "0.000") Else TxtTotStWt.Text = ""
        If Val(TxtTotStWtCt.Text) > 0 Then TxtTotStWtCt.Text = Format(Val(Format(Val(TxtTotStWtCt.Text), "0.000")), "0.000") Else TxtTotStWtCt.Text = ""
        If Val(TxtTotStWtGm.Text) > 0 Then TxtTotStWtGm.Text = Format(Val(Format(Val(TxtTotStWtGm.Text), "0.000")), "0.000") Else TxtTotStWtGm.Text = ""
        If Val(TxtTotStPcs.Text) > 0 Then TxtTotStPcs.Text = Val(TxtTotStPcs.Text) Else TxtTotStPcs.Text = ""
        If Val(TxtTotDiaPcs.Text) > 0 Then TxtTotDiaPcs.Text = Val(TxtTotDiaPcs.Text) Else TxtTotDiaPcs.Text = ""
        If Val(TxtTotDiaWt.Text) > 0 Then TxtTotDiaWt.Text = Format(Val(Format(Val(TxtTotDiaWt.Text), "0.000")), "0.000") Else TxtTotDiaWt.Text = ""
        If Val(TxtTotDiaWtCt.Text) > 0 Then TxtTotDiaWtCt.Text = Format(Val(Format(Val(TxtTotDiaWtCt.Text), "0.000")), "0.000") Else TxtTotDiaWtCt.Text = ""
        If Val(TxtTotDiaWtGm.Text) > 0 Then TxtTotDiaWtGm.Text = Format(Val(Format(Val(TxtTotDiaWtGm.Text), "0.000")), "0.000") Else TxtTotDiaWtGm.Text = ""
        ' Amounts use two decimals and are also blanked when not positive.
        If Val(TxtTotStAmt.Text) > 0 Then TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00") Else TxtTotStAmt.Text = ""
        If Val(TxtTotDiaAmt.Text) > 0 Then TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00") Else TxtTotDiaAmt.Text = ""
        ryLst = Nothing
    End Sub


    Private Sub TxtPcs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPcs.KeyPress
        ' Lets through only digits, backspace (code 8) and the decimal point. Every other key is
        ' swallowed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Leave
        BackColorSk(sender, 0)
        If Val(CboLot.Text) > 0 Then
            ' Checked only when a lot is chosen and EntMode is 1. A count above the lot's balance
            ' pieces warns and returns focus, but the value is kept.
            If Val(TxtBalPcs.Text) < Val(TxtPcs.Text) And EntMode = 1 Then
                MsgBox("Pieces Exceed Lot Pieces")
                TxtPcs.Focus()
            Else

            End If
        Else
        End If
    End Sub
    Private Sub TxtPcs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.TextChanged

    End Sub
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub
    Private Sub TxtRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub
    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click


    End Sub

    Private Sub TxtGrsWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtGrsWt.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
        ' In EntMode 2, every key is swallowed unless SKAccess grants SK24 to the logged-in user
        ' code, so the weight cannot be edited.
        If Not SKAccess("SK24", Val(lblUserCode.Text)) And EntMode = 2 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtGrsWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Leave
        BackColorSk(sender, 0)
        Dim oDS As SqlDataReader
        If Val(CboLot.Text) > 0 Then
            ' These four company codes get the metal-aware tolerance check. Every other code gets
            ' only the simple prompt further down.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                ' The available weight is the lot balance plus, in EntMode 2, the tag's own
                ' original weight EGrsWt, rounded to three decimals. A lot weight of zero skips
                ' the check. For example, balance 10 with EGrsWt 2 gives 12.
                If Val(Format(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)), "0.000")) < Val(TxtGrsWt.Text) And Val(TxtLotWt.Text) <> 0 Then
                    ' The product is found through the sub product code, which is the number after
                    ' the backtick in the sub product combo.
                    oDS = SKDATA("select * From Product with (nolock) where procode=(select top 1 procode from subProduct with (nolock) where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ") ", MainCon)
                    If oDS.Read Then
                        ' Metal "S" allows 1.5 over the available weight, and other metals allow
                        ' 0.1. With 12 available, S metal refuses 13.6 but asks about 13. Another
                        ' metal refuses 12.2 but asks about 12.05.
                        If UCase(Trim(oDS("Metal") & "")) = "S" Then
                            If Val(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)) + 1.5) < Val(TxtGrsWt.Text) Then
                                MsgBox("Weight Exceed Lot Balance Weight")
                                TxtGrsWt.Focus()
                            Else
                                ' Within tolerance the user may accept the excess. Answering No
                                ' only returns focus to the weight box.
                                If MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", vbYesNo, "R.Anand") = vbNo Then
                                    TxtGrsWt.Focus()
                                Else

                                End If
                            End If
                        Else
                            If Val(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)) + 0.1) < Val(TxtGrsWt.Text) Then
                                MsgBox("Weight Exceed Lot Balance Weight")
                                TxtGrsWt.Focus()
                            Else
                                If MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", vbYesNo, "R.Anand") = vbNo Then
                                    TxtGrsWt.Focus()
                                Else

                                End If
                            End If
                        End If
                    Else
                        ' With no product row there is only a message, and focus is not moved.
                        MsgBox("Product MisMatch")
                    End If
                    ' The reader is closed on both branches before leaving.
                    oDS.Close()
                Else

                End If
            Else
                ' Here the check runs only in EntMode 1, with no tolerance and no product lookup,
                ' and it always offers the yes/no choice.
                If Val(TxtBalWt.Text) < Val(TxtGrsWt.Text) And EntMode = 1 Then
                    If MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", vbYesNo, "R.Anand") = vbNo Then
                        TxtGrsWt.Focus()
                    Else

                    End If
                Else
                End If
            End If
        Else
        End If
    End Sub
    Private Sub TxtGrsWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.TextChanged

    End Sub
    Private Sub TxtOper_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        ' Clears the key buffer on each visit, so a new entry never continues an old one.
        b = ""
    End Sub
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim CurrKey As String
        If e.KeyCode = Keys.Enter Then
            ' Enter with an empty buffer logs no one in, and the labels are left as they were.
            If Trim(b) = "" Then
                StrPass = False
                Exit Sub
            Else
                ' The box is given the built buffer, not the raw keystrokes. TxtOper_Pass_Leave
                ' later queries with this same text.
                TxtOper_Pass.Text = b
                b = Nothing
                MainForm.StrSql = New SqlCommand("SELECT * FROM Operator with (nolock) where operpass=@operpass", MainCon)
                MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
                ' Closes the shared connection if it is open, so Open always starts from a closed
                ' state.
                If Not MainForm.StrSql.Connection.State = 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read Then
                    lblUserName.Text = MainForm.RSS("OperName")
                    lblUserCode.Text = MainForm.RSS("Oper_Code")
                    MainForm.RSS.Close()
                    ' StrPass is what TxtOper_Pass_Leave and CboLot_KeyPress test. Enabling CboLot
                    ' lets entry continue.
                    StrPass = True
                    CboLot.Enabled = True
                    CboLot.Focus()
                Else
                    MainForm.RSS.Close()
                    MsgBox("Invalid Password")
                    lblUserName.Text = ""
                    lblUserCode.Text = ""
                    StrPass = False
                    TxtOper_Pass.Focus()
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            StrPass = False
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            CmdAdd.Focus()
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace trims the buffer itself, because the box text is not what gets compared.
            If Len(b) > 0 Then b = Mid(b, 1, Len(b) - 1)
        ElseIf e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
        Else
            ' Key codes 48 to 57 get 186 added and all other keys get 138, so key code 49 adds
            ' Chr(235) to the buffer. Shift and the arrow keys are ignored.
            If e.KeyCode > 47 And e.KeyCode < 58 Then
                CurrKey = e.KeyCode + 138 + 48
            Else
                CurrKey = e.KeyCode + 138
            End If
            b = b & Chr(CurrKey)
        End If
    End Sub
    Private Sub DrawcolorButton(ByVal Str As Global.System.Windows.Forms.Button, ByVal Pattern As Integer)
        With Str
            ' Paints a vertical gradient the size of the button into a new 32-bit bitmap. Pattern
            ' 1 runs white to blue with white text, and any other pattern runs white to a lighter
            ' blue with blue text.
            Dim G As New Bitmap(.Width, .Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim Graphic As Graphics = Graphics.FromImage(G)
            Dim Color1, Color2 As Color
            Color1 = Color.FromArgb(0, 155, 255)
            Color2 = Color.FromArgb(0, 155, 255)
            If Pattern = 1 Then
                Color1 = Color.FromArgb(255, 255, 255)
                Color2 = Color.FromArgb(0, 0, 255)
                .ForeColor = Color.White
            Else
                Color1 = Color.FromArgb(255, 255, 255)
                Color2 = Color.FromArgb(0, 155, 255)
                .ForeColor = Color.Blue
            End If
            Dim Brush As New Drawing2D.LinearGradientBrush(.DisplayRectangle, Color1, Color2, Drawing2D.LinearGradientMode.Vertical)
            Graphic.FillRectangle(Brush, .DisplayRectangle)
            Brush.Dispose()
            Graphic.Dispose()
            ' The previous background bitmap is disposed only after the new one is assigned, so
            ' repeated repaints do not keep old bitmaps alive.
            Dim OldImage As Image = .BackgroundImage
            .BackgroundImage = G
            If OldImage IsNot Nothing Then OldImage.Dispose()
            .Image = Nothing
        End With
    End Sub
    Private Sub ButtonColors()
        DrawcolorButton(CmdAdd, 0)
        DrawcolorButton(cmdCamara, 0)
        DrawcolorButton(cmdCloseCamara, 0)
        DrawcolorButton(CmdDelete, 0)
        DrawcolorButton(CmdEdit, 0)
        DrawcolorButton(CmdExit, 0)
        DrawcolorButton(cmdFile, 0)
        DrawcolorButton(cmdLot, 0)
        DrawcolorButton(cmdMain, 0)
        DrawcolorButton(cmdphotoclear, 0)
        DrawcolorButton(CmdSave, 0)
        DrawcolorButton(cmdSnap, 0)
        DrawcolorButton(CmdView, 0)
        DrawcolorButton(Button1, 0)
        DrawcolorButton(Button2, 0)
        DrawcolorButton(Button3, 0)
    End Sub
    ''' <summary>
    ''' The target is late-bound, so any control with BackColor works. Pattern 1 gives aqua on
    ''' entry, and any other value restores white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.BackColor = Color.Aqua
        Else
            Str.BackColor = Color.White
        End If
    End Sub
    Private Sub CboLot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboLot.KeyPress
        If StrPass = False Then
            e.Handled = False
        End If
    End Sub
    Private Sub CboLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboLot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboLot.SelectedIndexChanged

    End Sub
    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        BackColorSk(sender, 0)
        ' Repeats the lookup with the box text only after a successful Enter login.
        If StrPass = True Then
            MainForm.StrSql = New SqlCommand("SELECT * FROM Operator with (nolock) where operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            If Not MainForm.StrSql.Connection.State = 0 Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then
                lblUserName.Text = MainForm.RSS("OperName")
                lblUserCode.Text = MainForm.RSS("Oper_Code")
                MainForm.RSS.Close()
                CboLot.Focus()
            Else
                MainForm.RSS.Close()
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                ' A failed lookup clears the user labels and disables CboLot before focus goes
                ' back to the password.
                CboLot.Enabled = False
                TxtOper_Pass.Focus()
            End If
        Else

        End If

    End Sub
    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
        ' Sending F4 drops the list open as soon as the combo gets focus.
        SendKeys.Send("{F4}")
    End Sub
    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboPCounter.Text) = "" Then
                MsgBox("Fill Product Counter")
            Else

                ' Enter moves focus to the first field still unfilled, in the order product, sub
                ' product, tag type, then pieces. The Boo flags mark each combo as chosen.
                If BooProName = False Or Trim(CboProName.Text) = "" Then
                    ' When the counter combo has a positive code after its backtick, the product
                    ' list is limited to active products on that counter. Otherwise it lists all
                    ' active products.
                    If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                        CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product with (nolock) where isnull(active,'')<>'N' and isnull(PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "", MainCon, "", 1)
                    Else
                        CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product with (nolock) where isnull(active,'')<>'N' ", MainCon, "", 1)
                    End If
                    CboProName.Focus()
                ElseIf BooSubProName = False Or Trim(CboSubProName.Text) = "" Then
                    CboSubProName.Focus()
                ElseIf BooTagtype = False Or Trim(CboTagType.Text) = "" Then
                    CboTagType.Focus()
                Else
                    TxtPcs.Focus()
                End If
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the counter list with all active counters, sorted by name.
            CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter with (nolock) where isnull(active,'')<>'N' order by Counter", MainCon, "", 1)
        Else

        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
#End Region

End Class
