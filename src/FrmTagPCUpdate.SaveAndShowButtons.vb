' Validates the lot entry fields, stopping at the first empty one, then asks for two confirmations
' before SaveLotPC runs; the second confirmation sets the SalesUpDate flag. Show reloads the grid
' through FillView and then focuses it.
Partial Public Class FrmTagPCUpdate
    Inherits System.Windows.Forms.Form

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If Trim(CboTypeLot.Text) = "" Then
            MsgBox("Fill Type") : CboTypeLot.Focus() : Exit Sub
        End If
        If Trim(CboWasLot.Text) = "" Then
            MsgBox("Fill Wastage Type") : CboWasLot.Focus() : Exit Sub
        End If
        If Trim(CboMCLot.Text) = "" Then
            MsgBox("Fill MC Type") : CboMCLot.Focus() : Exit Sub
        End If
        If Trim(CboHMLot.Text) = "" Then
            MsgBox("Fill HM Type") : CboHMLot.Focus() : Exit Sub
        End If
        ' Val gives 0 for blank or non-numeric text, so those are rejected as an invalid rate too.
        If Val(TxtRateLot.Text) = 0 Then
            MsgBox("Invalid Rate") : Exit Sub
        End If
        ' Reset first so that a Yes from an earlier save never carries into this one.
        SalesUpDate = False
        If MsgBox("Do You Want UpDate", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Stock Admin") <> vbYes Then
            MsgBox("Failed") : Exit Sub
        End If
        ' DefaultButton2 makes No the default answer, so pressing Enter leaves SalesUpDate False.
        If MsgBox("Affect in Previous Sales", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Stock Admin") = vbYes Then
            SalesUpDate = True
        End If
        SaveLotPC()

    End Sub

    Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click
        FillView()
        MsfTaged.Focus()
    End Sub

End Class
