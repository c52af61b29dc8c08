Partial Public Class FrmStockStatement
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The stock statement of the checked branches (all when none is checked) and the chosen metal: opening, receipts,
    ''' issues and closing of the tags in the period, per stock type, product group, sub-product
    ''' or product (as ticked) under each metal, or under each branch with the branch-wise
    ''' break-up.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Branches As String = ""
        For i As Integer = 0 To CboBranch.Items.Count - 1
            If CboBranch.Items(i).Checked = True AndAlso InStr(CboBranch.Items(i).Text, "`") > 0 Then
                If Trim(Branches) <> "" Then Branches = Branches & ","
                Branches = Branches & Val(SKPickCode(CboBranch.Items(i).Text))
            End If
        Next
        Dim NameLevel As String = "PRODUCT"
        If ChkStockType.Checked Then
            NameLevel = "STOCKTYPE"
        ElseIf ChkProductGroup.Checked Then
            NameLevel = "PRODUCTGROUP"
        ElseIf ChkSubProduct.Checked Then
            NameLevel = "SUBPRODUCT"
        End If
        SKStockSummaryGrid(Msf, IIf(ChkBranchWiseBreakUp.Checked, "BRANCH", "METAL"), NameLevel, Branches, SKPickCode(cboMetal.Text), "",
                           DtpFrDate.Value, DtpToDate.Value, CboWeight.Text, ChkNil.Checked)
        Msf.Focus()
    End Sub
End Class
