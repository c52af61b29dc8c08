' Handles the entry cycle for a sales line: size, pieces and weight are keyed in, and Enter on the
' weight box adds the line to the Msf grid. FillAdd resolves the chosen size, style and product
' into codes through database lookups, and stops at the first one that fails. It then appends a
' grid row with sixteen columns. Calc recomputes the pieces and weight totals from every data row,
' so it must run after each row is added.
Imports System.Data.SqlClient
Partial Public Class FrmDeaSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Enter handlers call BackColorSk with 1 and the Leave handlers call it with 0, so the two
    ''' values pair up per control.
    ''' </summary>
    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPieces_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPieces_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtPieces.KeyDown
        ' Enter moves from pieces to weight, giving the keyboard order size, pieces, weight.
        If e.KeyCode = Keys.Enter Then
            TxtWeight.Focus()
        End If
    End Sub

    Private Sub TxtPieces_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWeight.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWeight_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtWeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtWeight.Text) = 0 Then
                ' DefaultButton2 makes No the default, so pressing Enter on the warning cancels
                ' the add. Yes goes on to add the row with zero weight.
                If MsgBox("Weight is Zero. Are You Allow", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            FillAdd()
        End If
    End Sub

    Private Sub TxtWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWeight.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub FillAdd()
        Dim ItemCar As String
        Dim seal As String
        Dim Category As String
        Dim MetPur As String
        Dim SalesCode As Double
        Dim SalTax As Double
        Dim ReadSal As SqlDataReader
        Dim SizeCode As Integer
        Dim SealCode As Integer
        With Msf
            SizeCode = 0
            SealCode = 0
            Category = ""
            MetPur = ""
            ' The isnull wrapper keeps rows whose Active is null, so only rows marked 'N' are
            ' excluded.
            ReadSal = SKDATA("Select * from SizeMaster where isnull(Active,'')<>'N' and SizeName='" & Replace(Trim(CboSize.Text), "'", "''") & "'", MainCon)
            If ReadSal.Read Then
                SizeCode = Val(ReadSal("SizeCode") & "")
            End If
            ' A missing or non-positive code stops the add before any row is created, and focus
            ' returns to the field to correct.
            If Val(SizeCode) <= 0 Then
                MsgBox("Invalid Size")
                CboSize.Focus()
                Exit Sub
            End If
            ReadSal = SKDATA("Select * from StyleMaster where isnull(Active,'')<>'N' and StyleName='" & Replace(Trim(CboStyle.Text), "'", "''") & "'", MainCon)
            If ReadSal.Read Then
                SealCode = Val(ReadSal("StyleCode") & "")
            End If
            If Val(SealCode) <= 0 Then
                MsgBox("Invalid Seal/Style")
                CboStyle.Focus()
                Exit Sub
            End If
            ItemCar = ""
            seal = ""
            SalesCode = 0
            SalTax = 0
            ' The product code is the number after the backtick in the combo text, e.g. "Ring`12"
            ' gives 12.
            ReadSal = SKDATA("SELECT * FROM Product WHERE Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) & "", MainCon)
            If ReadSal.Read Then
                If Not ReadSal("Category") Is DBNull.Value Then Category = ReadSal("Category")
                If Not ReadSal("metal") Is DBNull.Value Then seal = ReadSal("metal")
                ' MetalType is not declared in this method, so a null metaltype leaves whatever
                ' value it already held.
                If Not ReadSal("metaltype") Is DBNull.Value Then MetalType = ReadSal("metaltype")
            End If
            If Trim(Category) <> "" Then
                ReadSal = SKDATA("SELECT * FROM Category WHERE Categorycode='" & Replace(Trim(Category), "'", "''") & "'", MainCon)
                If ReadSal.Read Then
                    If ReadSal("SalesCode") Is DBNull.Value = False Then SalesCode = ReadSal("SalesCode")
                    If ReadSal("SalTaxCode") Is DBNull.Value = False Then SalTax = ReadSal("SalTaxCode")
                End If
            End If
            ' A category without a SalesCode blocks the add.
            If Val(SalesCode) = 0 Then MsgBox("Please Purchase Code Create and Fix This Category " & ReadSal("categoryname")) : Exit Sub
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' Column 0 stores the row's own index as its serial number.
            .Item(.Row, 0) = .Row
            ' Columns 1 to 4 split each combo text at the backtick: "Ring`12" gives name "Ring"
            ' and code 12.
            .Item(.Row, 1) = Trim(Mid(CmbProduct.Text, 1, InStr(CmbProduct.Text, "`") - 1))
            .Item(.Row, 2) = Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1))
            .Item(.Row, 3) = Trim(Mid(CmbSubProduct.Text, 1, InStr(CmbSubProduct.Text, "`") - 1))
            .Item(.Row, 4) = Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1))
            .Item(.Row, 5) = Trim(CboStyle.Text)
            .Item(.Row, 6) = Val(SealCode)
            .Item(.Row, 7) = Trim(CboSize.Text)
            .Item(.Row, 8) = Val(SizeCode)
            .Item(.Row, 9) = Val(TxtPieces.Text)
            ' Weight is stored as text with three decimals, e.g. 2.5 becomes "2.500".
            .Item(.Row, 10) = Format(Val(TxtWeight.Text), "0.000")
            .Item(.Row, 11) = Category
            .Item(.Row, 12) = seal
            .Item(.Row, 13) = MetalType
            .Item(.Row, 14) = SalesCode
            .Item(.Row, 15) = SalTax
            Calc()
            cls()
            ' Focus goes back to size so the next line can be entered.
            CboSize.Focus()
        End With
    End Sub

    Private Sub Calc()
        Dim i As Integer
        ' The totals are cleared so that Val reads them as 0. Row 0 is skipped by the loop.
        TxtTotalPcs.Text = ""
        TxtTotalWt.Text = ""
        With Msf
            For i = 1 To .Rows.Count - 1
                TxtTotalPcs.Text = Val(TxtTotalPcs.Text) + Val(.Item(i, 9) & "")
                ' Weights 1.250 and 2.5 add up to "3.750".
                TxtTotalWt.Text = Format(Val(Val(TxtTotalWt.Text) + Val(.Item(i, 10) & "")), "0.000")
            Next
        End With
        TxtCurWt.Text = TxtTotalWt.Text
        ' The closing weight is the opening weight plus the current total, e.g. 10.000 + 3.750 =
        ' 13.750.
        TxtCloWt.Text = Format(Val(Val(TxtOpeGWt.Text) + Val(TxtCurWt.Text)), "0.000")
    End Sub

End Class
