' Enter refills the product list, filtered by the chosen stock group or else the chosen metal,
' then focuses it; F1 reloads the tag type list.
Imports ADODB
Partial Public Class FrmSalesReport
    Inherits System.Windows.Forms.Form

    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Str1 As String = ""

            ' Stock group takes priority; the metal box is checked only when this box is blank.
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    ' For "Rings`12", Val gives 12, so only products in groups with StockGroupCode
                    ' 12 match; text without a backtick adds no filter.
                    Str1 = Str1 & " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ") "
                End If
            Else
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        ' Single quotes in the metal code are doubled so it stays inside the
                        ' quoted literal.
                        Str1 = Str1 & " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')))) "
                    End If
                End If
            End If

            ' An empty Str1 lists every product not marked inactive.
            CboProName = FillComboBox1(CboProName, "select ProName Name,Procode Code from Product where isnull(active,'')<>'N' " & Str1 & " order by Name", MainCon, "ALL", 1)
            CboProName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL", 1)
        End If
    End Sub

End Class
