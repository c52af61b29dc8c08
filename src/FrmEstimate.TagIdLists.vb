' Gathers tag IDs for the estimate. FillTagIDs confirms with the user and opens the bulk barcode
' dialog. It then feeds each "Y"-selected row of MainForm.MsfTaged through TxtTagNo, column 78 of
' the current MsfSA row and TxtTagNo_KeyDown. FillNonTagIDs passes the tag and branch to FrmQry
' and keeps its MsgReturn as StrMakerCode.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub FillTagIDs()
        Dim Cnt As Integer
        Dim MsfT As C1.Win.C1FlexGrid.C1FlexGrid
        If MsgBox("Are You Show Barcode", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "J.Doe") = vbNo Then
            Exit Sub
        End If
        FrmBarcodeBulk.ShowDialog()
        MsfTagedShow = MainForm.MsfTaged
        MsfT = MsfTagedShow
        With MsfT
            For Cnt = 1 To .Rows.Count - 1
                ' Appending "" turns a null cell into an empty string before Trim and UCase run.
                If UCase(Trim(.Item(Cnt, "Sele") & "")) = "Y" Then
                    TxtTagNo.Text = Trim(.Item(Cnt, "TagID") & "")
                    MsfSA.Item(MsfSA.Row, 78) = TxtTagNo.Text
                    TxtTagNo_KeyDown(TxtTagNo, E1)
                End If
            Next
        End With
    End Sub

    Private Sub FillNonTagIDs()
        StrMakerCode = ""
        If Trim(TxtTagNo.Text) = "" Then Exit Sub
        ' Clearing MsgReturn first means StrMakerCode comes back empty, not stale, if FrmQry
        ' closes without setting a result.
        MsgReturn = ""
        FrmQry.TxtTagNo.Text = TxtTagNo.Text
        FrmQry.CboBranch.Text = CboBranch.Text
        FrmQry.TxtTagNo_KeyDown(FrmQry.TxtTagNo, E1)
        FrmQry.ShowDialog()
        StrMakerCode = MsgReturn
    End Sub

End Class
