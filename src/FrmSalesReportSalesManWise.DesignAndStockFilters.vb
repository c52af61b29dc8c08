' Drives keyboard entry on the report's filter controls. Enter moves focus from design to style to
' colour to salesman, and sends F4 so each next combo box opens its list. F1 reloads a combo box
' from its master table: each F1 handler builds its query in the shared StrStr field and passes it
' with MainCon to FillComboBox1. Enter and Leave handlers call BackColorSk with a state number.
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Partial Public Class FrmSalesReportSalesManWise
    Inherits System.Windows.Forms.Form

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub

    Private Sub CboDesign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesign.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SendKeys goes to whichever control has focus, so Focus must run first or F4 would
            ' open the design list instead of the style list.
            CboStyle.Focus() : SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' isnull turns a null active flag into an empty string, so rows with no flag are
            ' listed and only an explicit 'N' is left out.
            StrStr = "select DesignName Name,DesignCode Code from DesignMaster S where isnull(S.active,'')<>'N' "
            StrStr = StrStr & " order by DesignName"
            ' FillComboBox1 gets "ALL" and 1 along with the query, and its return value is
            ' assigned back to CboDesign.
            CboDesign = FillComboBox1(CboDesign, StrStr, MainCon, "ALL", 1)
            CboDesign.Focus()
        End If
    End Sub

    Private Sub CboDesign_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDesign.SelectedIndexChanged

    End Sub

    Private Sub CboSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.SelectedIndexChanged

    End Sub

    Private Sub CboColour_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColour.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboColour_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColour.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Colour is the last item filter in the chain, so Enter passes to the salesman combo
            ' and opens its list the same way.
            CboSalesMan.Focus() : SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            StrStr = "select ColourName Name,ColourCode Code from ColourMaster S where isnull(S.active,'')<>'N' "
            StrStr = StrStr & " order by ColourName"
            CboColour = FillComboBox1(CboColour, StrStr, MainCon, "ALL", 1)
            CboColour.Focus()
        End If
    End Sub

    Private Sub CboColour_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColour.Leave
        ' Leave passes 0 here, while ChkWithNilSales_Leave passes 2, so the two controls restore
        ' with different BackColorSk states.
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboColour_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboColour.SelectedIndexChanged

    End Sub

    Private Sub CboStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStyle.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboColour.Focus() : SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            StrStr = "select StyleName Name,StyleCode Code from StyleMaster S where isnull(S.active,'')<>'N' "
            StrStr = StrStr & " order by StyleName"
            CboStyle = FillComboBox1(CboStyle, StrStr, MainCon, "ALL", 1)
            CboStyle.Focus()
        End If
    End Sub

    Private Sub CboStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStyle.SelectedIndexChanged

    End Sub

    Private Sub DtpStock_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ' When the date box is checked, focus goes to the nil-sales option; when it is
            ' unchecked, that option is skipped.
            If DtpStock.Checked = True Then
                ChkWithNilSales.Focus()
            Else
                ChkSalesMan.Focus()
            End If
        End If
    End Sub

    Private Sub DtpStock_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ChkWithNilSales_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ChkWithNilSales_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkWithNilSales_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ' This is the same ChkSalesMan target that an unchecked DtpStock jumps to, so both
            ' routes meet there.
            ChkSalesMan.Focus()
        End If
    End Sub

    Private Sub ChkWithNilSales_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 2)
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

 
End Class
