' Handles keys and focus on the repair booking form's customer lookup grid and its salutation and
' work boxes. In the grid, Escape blanks every customer field, sets EntMode to 1 and hides the
' grid. Enter loads the chosen row's Customer record into those same fields, sets EntMode to 7 and
' hides the grid only when a record is found. Enter in the work box is passed to the MsfSA grid's
' own key handler. Focus colouring is left to BackColorSk.
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape also empties TxtCusCode, so the form shows no customer; focus then goes back
            ' to the salutation box.
            EntMode = 1
            TxtCusCode.Text = ""
            TxtCo.Text = ""
            TxtDoorNo.Text = ""
            TxtAddress1.Text = ""
            TxtAddress2.Text = ""
            TxtAddress3.Text = ""
            CboArea.Text = ""
            CboCity.Text = ""
            TxtPincode.Text = ""
            TxtPhone.Text = ""
            TxtCellNo.Text = ""
            TxtPanNo.Text = ""
            TxtCusID.Text = ""
            TxtCell.Text = ""
            TxtName.Text = ""
            CboSalutation.Text = ""


            cusflx.Visible = False
            CboSalutation.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Marking Enter as handled keeps the grid from acting on the key itself.
            e.Handled = True
            EntMode = 7
            With cusflx
                ' The row needs non-blank text in column 1 and a customer code above zero in
                ' column 2; "0" or non-numeric text gives Val 0, so nothing loads and the grid
                ' stays open.
                If Trim(.Item(.Row, 1)) <> "" And Val(.Item(.Row, 2)) > 0 Then
                    ' Val turns the cell into a number, so only digits go into the query text.
                    MainForm.RSS = SKDATA("select * from Customer where cuscode=" & Val(.Item(.Row, 2)), MainCon)
                    ' Only the first row read is used; if none matches, the fields keep their old
                    ' values although EntMode is already 7.
                    If MainForm.RSS.Read = True Then
                        ' Appending "" turns a DBNull column into an empty string instead of
                        ' failing on assignment.
                        TxtCo.Text = MainForm.RSS("cof") & ""
                        TxtDoorNo.Text = MainForm.RSS("doorno") & ""
                        TxtAddress1.Text = MainForm.RSS("add1") & ""
                        TxtAddress2.Text = MainForm.RSS("add2") & ""
                        TxtAddress3.Text = MainForm.RSS("add3") & ""
                        CboArea.Text = MainForm.RSS("area") & ""
                        CboCity.Text = MainForm.RSS("city") & ""
                        TxtPincode.Text = MainForm.RSS("pincode") & ""
                        TxtPhone.Text = MainForm.RSS("phone") & ""
                        TxtCellNo.Text = MainForm.RSS("cell") & ""
                        TxtPanNo.Text = MainForm.RSS("PanNo") & ""
                        TxtCusID.Text = Trim(MainForm.RSS("Oper_SHName") & "")
                        ' The cell column fills both TxtCellNo and TxtCell.
                        TxtCell.Text = MainForm.RSS("cell") & ""
                        Ecuscode = MainForm.RSS("cuscode")
                        CboSalutation.Text = MainForm.RSS("Salutation") & ""
                        TxtName.Text = MainForm.RSS("cusname") & ""
                        ' TxtCusCode gets the numeric form of cuscode, so a code such as "0042"
                        ' shows as 42.
                        TxtCusCode.Text = Val(Ecuscode)
                        .Visible = False
                        TxtPanNo.Focus()
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub cusflx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cusflx.KeyPress
        ' Every character typed while the grid has focus is swallowed, so the grid is driven only
        ' by the keys handled in KeyDown.
        e.Handled = True
    End Sub

    Private Sub TxtNames_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNames.TextChanged

    End Sub

    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        ' Choosing Modify reloads the view through FillView.
        FillView()
    End Sub


    Private Sub CboSalutation_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalutation.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSalutation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalutation.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtName.Focus()
        End If
    End Sub

    Private Sub CboSalutation_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalutation.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboWork_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWork.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboWork_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWork.KeyDown
        If e.KeyCode = Keys.Enter Then
            MsfSA_KeyDown(MsfSA, e)
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the list with distinct non-blank Remarks from JewelOrder rows whose de is
            ' not 'Y', sorted by name.
            CboWork = FillComboBoxNormal(CboWork, "Select distinct isnull(Remarks,'') Name from JewelOrder where isnull(de,'')<>'Y' and isnull(Remarks,'')<>'' order by Name", TranCon, "For Polish")
        End If
    End Sub


    Private Sub CboWork_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWork.Leave
        ' Leaving the work box passes 2 to BackColorSk, not the 0 that the salutation box passes.
        BackColorSk(sender, 2)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Button4 reuses the New option's click handler, with SKClick as its event arguments.
        RadioNew_Click(RadioNew, SKClick)
    End Sub
End Class
