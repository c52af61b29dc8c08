' Supplies the product pick list and the party category lookup for the purchase order form.
' FillProduct acts only when column 1 of Msf is current. It then positions MsfSaProduct under the
' current row and fills it with sub-products of the metal named in CboMetal. CboCategory fills its
' own list on F1. On Enter it loads CmbParty with accounts of that category and metal, then moves
' focus there.
Imports System.Data.SqlClient
Imports System.Data
Partial Public Class FrmJewelleryPurchaseOrder
    Inherits System.Windows.Forms.Form

    Private Sub FillProduct()
        Dim Constr As SqlConnection
        Dim sqlda As SqlDataAdapter
        Dim ds As DataSet

        Dim Qr As String
        Dim irow As Integer
        If Msf.Col = 1 Then

            Dim obj As C1.Win.C1FlexGrid.C1FlexGrid
            obj = MsfSaProduct
            Dim i As Integer
            Dim Pv As Integer
            Pv = 0
            Pv = Val(Msf.Row)
            ' Row 0 is treated as row 1. For example, row 3 gives Top = 51 + Msf.Top + 30.
            If Pv = 0 Then Pv = 1
            obj.Top = (Pv * 17) + Msf.Top + 30
            obj.Width = 650
            obj.Height = 225
            obj.Left = 15
            ' An already visible grid is left as it is, so repeated calls do not query again.
            If obj.Visible = True Then Exit Sub
            obj.Visible = True
            Constr = New SqlConnection
            Constr.ConnectionString = conset.MainStr
            Constr.Open()
            Qr = ""

            ' Sno, Purity and Weight are placeholders. CategoryCode and MetalType come from the
            ' first matching Product row, and sub-products with Active 'N' are excluded.
            Qr = "Select 0 Sno,SubShName Item,SubProName Description,ProCode,Null Purity,Null Weight,SubCode,(Select Top 1 Category from " & conset.MAINDB & ".Dbo.Product where Procode=D.Procode) CategoryCode,(Select Top 1 MetalType from " & conset.MAINDB & ".Dbo.Product where Procode=D.Procode) MetalType  From " & "SubProduct D where isnull(Active,'')<>'N' and Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal=(select top 1 MetalCode from " & conset.MAINDB & ".dbo.Metal where MetalName=@MetalName))  order by Item"
            sqlda = New SqlDataAdapter(Qr, Constr)
            sqlda.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            ds = New DataSet
            Try
                sqlda.Fill(ds, "SKOldItems" & Node_ID)
            Finally
                ' The connection is disposed even when Fill throws, but the exception still
                ' propagates.
                Constr.Dispose()
            End Try
            obj.DataSource = Nothing

            obj.DataSource = ds.Tables("SKOldItems" & Node_ID)

            obj.Cols(0).Width = 30
            obj.Cols(1).Width = 90
            obj.Cols(2).Width = 240

            ' Columns 3 to 6 are hidden from the picker.
            obj.Cols(3).Visible = False
            obj.Cols(4).Visible = False
            obj.Cols(5).Visible = False

            obj.Cols(6).Visible = False

            obj.Refresh()

            i = 0
            ' Row 0 is the header, so data rows get running numbers 1 to n in column 0.
            For irow = 1 To obj.Rows.Count - 1
                obj(irow, 0) = irow

            Next
            CboSASubName.Focus()
            obj = Nothing

        End If

    End Sub
    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank category adds no category filter. Quotes are doubled because both texts are
            ' inlined into the SQL.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " and isnull(A.Metals,'')=(Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order By B.CusName", TranCon, "", 1)
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists distinct categories of customers whose de flag is not 'Y' and who have an
            ' account head in TRANDB.
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If
    End Sub
    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged
    End Sub
End Class
