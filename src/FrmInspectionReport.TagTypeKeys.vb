' Pressing Enter in the tag-type box builds a product query filtered by the chosen metal and
' counter, loads the product list and moves focus to the category box, while F1 reloads the
' tag-type list.
Partial Public Class FrmInspectionReport
    Inherits System.Windows.Forms.Form

    Dim StrStr As String

    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            StrStr = "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                ' The value is the text after the first backtick, with quotes doubled, so "Gold`G"
                ' filters on G; text with no backtick is used whole.
                StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                ' Val turns a non-numeric counter into 0.
                StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If

            StrStr = StrStr & " order by ProName"
            CboProName = FillComboBox1(CboProName, StrStr, MainCon, "ALL", 1)
            CboCategory.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL", 1)
        End If
    End Sub
End Class
