' Keeps the stock group list in step with the chosen metal. Enter in the metal box refills the
' stock group box, filtered through stock type to that metal when one is chosen, then moves focus
' there. F1 reloads the metal list.
Partial Public Class FrmTagedScan
    Inherits System.Windows.Forms.Form

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                ' The metal code is the trimmed text after the first backtick, with single quotes
                ' doubled for the SQL literal. "AB`X1" gives "X1", and text with no backtick is
                ' used whole because InStr returns 0.
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(Trim(cboMetal.Text), InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')) order by StockGroup", MainCon, "")

            Else
                ' Empty text or ALL lists every stock group not marked inactive.
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", MainCon, "")

            End If
            CboStockGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The "ALL" argument matches the text that the Enter branch treats as no metal filter.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub

    Private Sub cboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
