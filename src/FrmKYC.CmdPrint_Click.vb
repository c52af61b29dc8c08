' Prints only when the entered KYC number matches a customer row whose de is not 'Y'; the user
' then picks a printer for one copy.
Partial Public Class FrmKYC
    Inherits System.Windows.Forms.Form

    Dim PrintCount As Integer

    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        If Trim(TxtKYCNo.Text) = "" Then MsgBox("Invalid KYC No") : Exit Sub
        Dim rs As SqlClient.SqlDataReader = Nothing
        ' Single quotes are doubled so the typed number stays inside the SQL string literal.
        rs = SKDATA("Select * from Customer where isnull(de,'')<>'Y' and isnull(KYCNo,'')='" & Replace(Trim(TxtKYCNo.Text), "'", "''") & "'", MainCon)
        If rs.Read = False Then rs.Close() : MsgBox("Invalid KYC No") : Exit Sub
        rs.Close()
        ' Reset before each job so counting starts at zero.
        PrintCount = 0
        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        SKPrint.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        SKPrint.PrinterSettings.Copies = 1
        SKPrint.Print()
    End Sub
End Class
