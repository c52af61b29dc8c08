' Adds gift lines to the form's gift list, looking up and filling in the rate, product details and
' pure weight for each entry. CmbSubProduct_KeyDown runs first: it loads the gift's stored rate
' and falls back to RateGet when that rate is zero. TxtAmount_KeyDown then checks the entry
' against the value and weight limits, resolves category, metal and purity through the same lookup
' chain RateGet uses, and appends a row to LstGift. Both routines read codes from combo text
' shaped as "Name`Code" and take the numeric part after the backtick.
Imports System.Data.SqlClient
Partial Public Class FrmGiftIssueT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fires on Enter in the amount box, once product, gift, pieces, rate, weight and tag number
    ''' are filled in. It returns early with a message on any failed check, so nothing is added to
    ''' LstGift unless every check passes.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' For the company codes in this list the amount limit is not checked at all, and the
            ' empty Then branch falls straight through to Result.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
            Else
                ' For these three companies, a scheme whose code after the backtick in CboScheme
                ' is 2 jumps past the amount limit check.
                If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                    If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                        GoTo Result
                    End If
                End If

                ' Rejects the entry when this amount plus the running total would exceed the
                ' allowed gift value. For example, amount 500, total 1200 and limit 1500 give 1700
                ' > 1500, so the entry is refused.
                If Val(Val(TxtAmount.Text) + Val(TxtTotGiftValue.Text)) > Val(TxtSavGiftValue.Text) Then
                    MsgBox("Gift Value of " & Val(Val(TxtAmount.Text) + Val(TxtTotGiftValue.Text)) & " Greater than " & TxtSavGiftValue.Text)
                    Exit Sub
                End If
            End If
Result:
            ' For these companies the same limit field is compared against weight: the running
            ' total weight plus this entry's weight.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                If Val(Val(TxtTotWt.Text) + Val(TxtWt.Text)) > Val(TxtSavGiftValue.Text) Then
                    MsgBox("Gift Value of " & Val(Val(TxtTotWt.Text) + Val(TxtWt.Text)) & " Greater than " & TxtSavGiftValue.Text)
                    Exit Sub
                End If

            End If
            ' Val of the text after the backtick is 0 when the code part is missing or not
            ' numeric, and that is treated as no selection.
            If Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) = 0 Then MsgBox("Invalid ProductName") : Exit Sub
            If Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1)) = 0 Then MsgBox("Invalid GiftNAme") : Exit Sub

            Dim CategoryName As String = ""
            Dim Tax As Double = 0
            Dim Metal_Code As Integer
            Dim Metal As String
            Dim StockType As Integer
            Dim proCode As Integer
            Dim Purity As Double
            Dim SqlStr As String
            ' Walks SubProduct → Product → ProductGroup → stockgroup → StockType → Metal through
            ' nested TOP 1 subqueries, taking one row at each step. A broken link anywhere yields
            ' NULL for every column below it.
            SqlStr = "Select D.BulkRate," & _
            "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode," & _
            "(select top 1 MetalCode from Metal where metal_code=" & _
            "(select top 1 Metal_Code from StockType where StockTypeCode=" & _
            "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode," & _
            "(select top 1 Metal_Code from Metal where metal_code=" & _
            "(select top 1 Metal_Code from StockType where StockTypeCode=" & _
            "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code," & _
            "(select top 1 Purity from StockType where StockTypeCode=" & _
            "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
            "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
            "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,(Select top 1 Category from Product where ProCode=D.ProCode) Category,(Select top 1 Tax from Category where CategoryCode=(Select top 1 Category from Product where ProCode=D.ProCode)) Tax,ProCode "
            ' The gift code is inserted as the number produced by Val, so only digits reach the
            ' SQL text.
            SqlStr = SqlStr & " from SubProduct D where subcode =" & Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1))
            Dim cmd As SqlDataReader = SKDATA(SqlStr, MainCon)
            ' Defaults are set before reading so that a missing row or NULL columns leave empty or
            ' zero values. The category and metal checks below then catch them.
            Metal_Code = 0
            Metal = ""
            StockType = 0
            proCode = 0
            Purity = 0
            CategoryName = ""
            ' Only the first row is used.
            If cmd.Read Then
                If Not cmd("metalcode") Is DBNull.Value Then Metal = cmd("metalcode")
                If Not cmd("metal_code") Is DBNull.Value Then Metal_Code = Val(cmd("metal_code") & "")
                If Not cmd("StockTypeCode") Is DBNull.Value Then StockType = Val(cmd("StockTypeCode") & "")
                If Not cmd("ProCode") Is DBNull.Value Then proCode = Val(cmd("ProCode") & "")
                If Not cmd("purity") Is DBNull.Value Then Purity = cmd("Purity")
                If Not cmd("Category") Is DBNull.Value Then CategoryName = cmd("Category")
            End If
            If Trim(CategoryName) = "" Then MsgBox("Invalid Category") : Exit Sub
            If Trim(Metal) = "" Then MsgBox("Invalid Metal") : Exit Sub
            If Trim(TxtTagNo.Text) = "" Then MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "P.Ramesh") : Exit Sub

            ' SubItems(0) is the item's own text, so each SubItems.Add puts its value one column
            ' past its argument. The argument is only placeholder text and is overwritten at once.
            ' The tag number therefore sits in SubItems(8), which is what the duplicate check
            ' compares.
            Dim i As Integer
            With LstGift
                i = 0
                For i = 0 To .Items.Count - 1
                    ' Tag numbers are compared trimmed and case-insensitively against every
                    ' existing row, so the same tag cannot be added twice.
                    If UCase(Trim(TxtTagNo.Text)) = UCase(Trim(.Items(i).SubItems(8).Text)) Then MsgBox("This TagNo Already Selected") : Exit Sub
                Next
                ' The row's own text is a running serial number, one more than the current count.
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(Mid(CmbProduct.Text, 1, InStr(Trim(CmbProduct.Text), "`") - 1))
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(Mid(CmbSubProduct.Text, 1, InStr(Trim(CmbSubProduct.Text), "`") - 1))
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Val(TxtPieces.Text)
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(TxtRate.Text)
                .Items(.Items.Count - 1).SubItems.Add(6).Text = Val(TxtAmount.Text)
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(TxtTagNo.Text)
                .Items(.Items.Count - 1).SubItems.Add(8).Text = StrNonTag
                .Items(.Items.Count - 1).SubItems.Add(9).Text = Val(TxtWt.Text)
                .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(CategoryName)
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(Metal)

                ' The purity column keeps the raw value, which can be 0. The defaulting on the
                ' next line only affects the pure-weight column.
                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(Purity)
                ' A missing purity is treated as 100%, so the pure weight equals the gross weight.
                ' With purity 91.6, a weight of 10.5 gives 10.5 × 0.916 = 9.618.
                If Val(Purity) = 0 Then Purity = 100
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(TxtWt.Text) * Val(Val(Purity) / 100), "0.000")
                ' Called after the new row exists so that it sees the updated list.
                GiftCalc()
                ' Only tag, rate and amount are cleared. Product, gift, pieces and weight stay as
                ' they are for the next entry.
                TxtTagNo.Text = ""
                TxtRate.Text = ""
                TxtAmount.Text = ""
                TxtTagNo.Focus()
            End With
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' On Enter in the gift combo, loads the gift's stored rate, sets pieces to 1 and moves focus
    ''' to the pieces box.
    ''' </summary>
    Private Sub CmbSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.Enter Then
            If Val(Mid(CmbSubProduct.Text, InStr(Trim(CmbSubProduct.Text), "`") + 1)) = 0 Then MsgBox("Invalid SubProduct") : Exit Sub
            ' Only the first matching SubProduct row is read.
            Dim cmd As SqlDataReader = SKDATA("select * from subproduct where subcode=" & Val(Mid(CmbSubProduct.Text, InStr(Trim(CmbSubProduct.Text), "`") + 1)), MainCon)
            If cmd.Read Then
                TxtRate.Text = Val(cmd("Rate") & "")
                ' A stored rate of 0 (or NULL, since Val("") is 0) means the rate must come from
                ' the rate master through RateGet.
                If Val(TxtRate.Text) = 0 Then
                    RateGet()
                End If
                TxtPieces.Text = 1
                TxtPieces.Focus()
            Else
                MsgBox("Invalid Gift Product")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Fills TxtRate from the rate master for the selected gift's stock type on the receipt date.
    ''' If no row is found, TxtRate is left unchanged.
    ''' </summary>
    Private Sub RateGet()
        Dim SqlStr As String = ""
        Dim Metal As String = ""
        Dim CategoryName As String = ""
        Dim Metal_Code As Integer
        Dim StockType As Integer
        Dim proCode As Integer
        Dim Purity As Integer
        Dim Tax As Double = 0
        Dim DaimondPercent As Double = 0
        Dim cmd As SqlDataReader
        Metal_Code = 0
        Metal = ""
        StockType = 0
        proCode = 0
        Purity = 0
        CategoryName = ""
        Tax = 0
        DaimondPercent = 0
        ' Same lookup chain as in TxtAmount_KeyDown, but without the BulkRate column. Here only
        ' the stock type, product code and metal feed into the rate.
        SqlStr = "Select " & _
        "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
        "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
        "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode," & _
        "(select top 1 MetalCode from Metal where metal_code=" & _
        "(select top 1 Metal_Code from StockType where StockTypeCode=" & _
        "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
        "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
        "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode," & _
        "(select top 1 Metal_Code from Metal where metal_code=" & _
        "(select top 1 Metal_Code from StockType where StockTypeCode=" & _
        "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
        "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
        "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code," & _
        "(select top 1 Purity from StockType where StockTypeCode=" & _
        "(Select top 1 StockTypeCode from stockgroup where StockGroupCode=" & _
        "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=" & _
        "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,(Select top 1 Category from Product where ProCode=D.ProCode) Category,(Select top 1 Tax from Category where CategoryCode=(Select top 1 Category from Product where ProCode=D.ProCode)) Tax,ProCode "
        SqlStr = SqlStr & " from SubProduct D where subcode =" & Val(Mid(CmbSubProduct.Text, InStr(Trim(CmbSubProduct.Text), "`") + 1))
        cmd = SKDATA(SqlStr, MainCon)
        Dim StonBulrate As Double = 0
        If cmd.Read Then
            If Not cmd("metalcode") Is DBNull.Value Then Metal = cmd("metalcode")
            If Not cmd("metal_code") Is DBNull.Value Then Metal_Code = Val(cmd("metal_code") & "")
            If Not cmd("StockTypeCode") Is DBNull.Value Then StockType = Val(cmd("StockTypeCode") & "")
            If Not cmd("ProCode") Is DBNull.Value Then proCode = Val(cmd("ProCode") & "")
            If Not cmd("purity") Is DBNull.Value Then Purity = cmd("Purity")
            If Not cmd("Tax") Is DBNull.Value Then Tax = cmd("Tax")
            If Not cmd("Category") Is DBNull.Value Then CategoryName = cmd("Category")

            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                ' The rate master is queried by the receipt date formatted as dd/MMM/yyyy, the
                ' stock type and the "SRate" column. The result goes through Val, so a non-numeric
                ' reply becomes 0.00.
                TxtRate.Text = Format(Val(bullionJewel(Format(DtpRecDate.Value, "dd/MMM/yyyy"), StockType, "SRate")), "0.00")
            ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                ' For these companies, product codes 1 and 25 take their rate from stock type 26
                ' instead of their own stock type.
                If Val(proCode) = 1 Or Val(proCode) = 25 Then
                    TxtRate.Text = Format(Val(bullionJewel(Format(DtpRecDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                Else
                    TxtRate.Text = Format(Val(bullionJewel(Format(DtpRecDate.Value, "dd/MMM/yyyy"), StockType, "SRate")), "0.00")
                End If
            Else
                TxtRate.Text = Format(Val(bullionJewel(Format(DtpRecDate.Value, "dd/MMM/yyyy"), StockType, "SRate")), "0.00")
            End If

            ' A zero rate is accepted only when the metal code is "O". For every other metal the
            ' routine stops with a message and leaves TxtRate at 0.00.
            If Val(TxtRate.Text) = 0 And Metal <> "O" Then MsgBox("Invalid Rate Master") : Exit Sub
            If Not Val(StonBulrate) = 0 Then
                TxtRate.Text = Format(Val(TxtRate.Text) + Val(StonBulrate), "0.00")
            ElseIf Not Val(DaimondPercent) = 0 Then
                TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * Val(Val(DaimondPercent) / 100)), "0.00")
            End If
        End If
    End Sub
End Class
