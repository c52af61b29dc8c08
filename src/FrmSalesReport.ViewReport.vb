Imports System.Data.SqlClient
' The sales report's view (its View button), filling the grid as its later versions
' FrmSalesReportSalesManWise and FrmSalesReportWithStock fill the same grid.
Partial Public Class FrmSalesReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums the sales of the period for the checked branches and the chosen metal, stock group,
    ''' product, sub-product, size, tag type and designer, less the sales returns, per metal and
    ''' item (and designer when designer-wise), with a total per metal and a grand total. With
    ''' Stock ticked the stock of each item on the stock date (Stocks) goes beside its sales.
    ''' Columns as the 80-column print reads them: 0 line kind, 3 P/C/G, 4 item, 6 qty, 7 weight,
    ''' 8 net weight, 9 value before discount, 10 discount, 11 amount, 12 tax, 13 total.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Cmd As New SqlCommand
        Dim Branches As String = ""
        For Each It As ListViewItem In CboBranch.CheckedItems
            If Val(Trim(Mid(It.Text, InStr(Trim(It.Text), "`") + 1))) > 0 Then
                Branches &= IIf(Branches = "", "", ",") & "@b" & Cmd.Parameters.Count
                Cmd.Parameters.AddWithValue("@b" & Cmd.Parameters.Count, CInt(Val(Trim(Mid(It.Text, InStr(Trim(It.Text), "`") + 1)))))
            End If
        Next
        If Branches = "" Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        If ChkStock.Checked Then Call Stocks()
        Cmd.Parameters.AddWithValue("@Fr", DtpFrDate.Value.Date)
        Cmd.Parameters.AddWithValue("@To", DtpToDate.Value.Date)
        Dim Where As String = " where isnull(D.de,'')<>'Y' and D.RDate between @Fr and @To and D.Branch in(" & Branches & ")" &
            " and (D.RecIss='I' or (D.RecIss='R' and isnull(D.BillType,'')='SR'))"
        ' Each list reads "name`code"; blank or ALL adds no filter.
        Dim Code As Func(Of ComboBox, String) = Function(C) IIf(Trim(C.Text) = "" Or UCase(Trim(C.Text)) = "ALL" Or InStr(C.Text, "`") = 0, "", Trim(Mid(C.Text, InStr(Trim(C.Text), "`") + 1)))
        If Code(cboMetal) <> "" Then Where &= " and D.Metal=@Metal" : Cmd.Parameters.AddWithValue("@Metal", Code(cboMetal))
        If Val(Code(CboStockGroup)) > 0 Then
            Where &= " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" &
                "(select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=@StockGroup)))"
            Cmd.Parameters.AddWithValue("@StockGroup", CInt(Val(Code(CboStockGroup))))
        End If
        If Val(Code(CboProName)) > 0 Then Where &= " and D.ProCode=@Pro" : Cmd.Parameters.AddWithValue("@Pro", CInt(Val(Code(CboProName))))
        If Val(Code(CboSubProName)) > 0 Then Where &= " and D.SubCode=@Sub" : Cmd.Parameters.AddWithValue("@Sub", CInt(Val(Code(CboSubProName))))
        If Val(Code(CboSize)) > 0 Then Where &= " and isnull(D.SizeCode,0)=@Size" : Cmd.Parameters.AddWithValue("@Size", CInt(Val(Code(CboSize))))
        If Val(Code(CboTagType)) > 0 Then Where &= " and isnull(D.TagType,0)=@TagType" : Cmd.Parameters.AddWithValue("@TagType", CInt(Val(Code(CboTagType))))
        If ChkDesigner.Checked And Val(Code(CboDesigner)) > 0 Then Where &= " and isnull(D.Maker,0)=@Maker" : Cmd.Parameters.AddWithValue("@Maker", CInt(Val(Code(CboDesigner))))
        ' A return counts against the sale.
        Dim S As String = "(case when D.RecIss='R' then -1 else 1 end)*"
        Dim Maker As String = IIf(ChkDesigner.Checked, "isnull(D.Maker,0)", "0")
        Cmd.CommandText = "select D.Metal,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal) MetalName,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal) MetalOrder," &
            "D.SubCode,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ItemName," & Maker & " Maker," &
            "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=" & Maker & ") Designer," &
            "sum(" & S & "isnull(D.Pieces,0)) Qty,sum(" & S & "isnull(D.Weight,0)) Weight,sum(" & S & "isnull(D.NetWeight,0)) NetWeight," &
            "sum(" & S & "(isnull(D.Amount,0)+isnull(D.Discount,0)+isnull(D.Tax,0))) BeforDisc,sum(" & S & "isnull(D.Discount,0)) Discount,sum(" & S & "isnull(D.Amount,0)) Amount," &
            "sum(" & S & "isnull(D.Tax,0)) Tax,sum(" & S & "isnull(D.Total,0)) Total from Sales D" & Where &
            " group by D.Metal,D.SubCode" & IIf(ChkDesigner.Checked, "," & Maker, "") & " order by MetalOrder,D.Metal,ItemName,Designer"
        Dim Dt As New DataTable
        Using Con As New SqlConnection(TranStr)
            Cmd.Connection = Con
            Con.Open()
            Dt.Load(Cmd.ExecuteReader)
        End Using
        ' The stock of each sub-product (and designer) on the stock date, as Stocks left it.
        Dim Stock As New Dictionary(Of String, Double())
        If ChkStock.Checked Then
            Dim Rd As SqlDataReader = SKDATA("select SubCode,isnull(Maker,0) Maker,sum(Pieces) Pieces,sum(GrsWeight) GrsWeight from " & RepTranDB & ".Dbo.SKTAGCHPLUSS1" & Trim(Node_ID) & " group by SubCode,isnull(Maker,0)", RepTranCon)
            While Rd.Read
                Dim Key As String = Val(Rd("SubCode") & "") & "`" & IIf(ChkDesigner.Checked, Val(Rd("Maker") & ""), 0)
                Dim V() As Double = If(Stock.ContainsKey(Key), Stock(Key), New Double() {0, 0})
                V(0) += Val(Rd("Pieces") & "") : V(1) += Val(Rd("GrsWeight") & "")
                Stock(Key) = V
            End While
            Rd.Close()
        End If

        With Msf
            .Clear()
            .Rows.Count = 1 : .Cols.Count = 16 : .Rows.Fixed = 1
            Dim Heads() As String = {"Sno", "Metal", "MetalOrder", "P/C/G", "Item", "Designer", "Qty", "Weight", "NetWeight", "BeforeDisc", "Discount", "Amount", "Tax", "Total", "StockQty", "StockWt"}
            For I As Integer = 0 To 15
                .Item(0, I) = Heads(I)
            Next
            .Cols(0).Visible = False : .Cols(2).Visible = False : .Cols(3).Visible = False
            .Cols(4).Width = 250
            .Cols(5).Visible = ChkDesigner.Checked
            .Cols(14).Visible = ChkStock.Checked : .Cols(15).Visible = ChkStock.Checked
            Dim MetalTot(15) As Double, GrandTot(15) As Double
            Dim LMetal As String = Nothing
            For Each Dr As DataRow In Dt.Rows
                If LMetal IsNot Nothing And LMetal <> Trim(Dr("Metal") & "") Then AddTotal(2, LMetal & " TOTAL", MetalTot)
                LMetal = Trim(Dr("Metal") & "")
                .Rows.Count += 1
                Dim R As Integer = .Rows.Count - 1
                .Item(R, 0) = 1
                .Item(R, 1) = Trim(Dr("MetalName") & "")
                .Item(R, 2) = Trim(Dr("MetalOrder") & "")
                .Item(R, 4) = Trim(Dr("ItemName") & "")
                .Item(R, 5) = Trim(Dr("Designer") & "")
                Dim Vals(15) As Double
                Dim Cols() As String = {"Qty", "Weight", "NetWeight", "BeforDisc", "Discount", "Amount", "Tax", "Total"}
                For I As Integer = 0 To 7
                    Vals(6 + I) = Val(Dr(Cols(I)) & "")
                Next
                Dim Key As String = Val(Dr("SubCode") & "") & "`" & Val(Dr("Maker") & "")
                If Stock.ContainsKey(Key) Then Vals(14) = Stock(Key)(0) : Vals(15) = Stock(Key)(1)
                For I As Integer = 6 To 15
                    .Item(R, I) = Cell(I, Vals(I))
                    MetalTot(I) += Vals(I) : GrandTot(I) += Vals(I)
                Next
            Next
            If LMetal IsNot Nothing Then AddTotal(2, LMetal & " TOTAL", MetalTot)
            AddTotal(0, "GRAND TOTAL", GrandTot)
        End With
        Msf.Focus()
    End Sub

    ''' <summary>A total row of the given kind; the running totals passed in start again.</summary>
    Private Sub AddTotal(ByVal Kind As Integer, ByVal Text As String, ByVal Tot() As Double)
        With Msf
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 0) = Kind
            .Item(.Rows.Count - 1, 4) = Text
            For I As Integer = 6 To 15
                .Item(.Rows.Count - 1, I) = Cell(I, Tot(I))
                Tot(I) = 0
            Next
        End With
    End Sub

    ''' <summary>Pieces to one place, weights to three, money to two; nothing for zero.</summary>
    Private Function Cell(ByVal Col As Integer, ByVal Value As Double) As String
        If Value = 0 Then Return ""
        If Col = 6 Or Col = 14 Then Return Format(Value, "0.0")
        If Col = 7 Or Col = 8 Or Col = 15 Then Return Format(Value, "0.000")
        Return Format(Value, "0.00")
    End Function
End Class
