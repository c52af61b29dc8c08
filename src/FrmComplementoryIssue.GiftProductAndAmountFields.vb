' Handles keyboard-driven entry of complimentary gift lines on the issue form. A product is picked
' from a combo, its sub products are loaded into a second combo, the rate and a default piece
' count are filled in, and Enter in the amount box appends a row to LstGift. Both combos hold
' entries as a name padded to 100 characters, a backtick and the numeric code, and the handlers
' recover the code with Val on the text after the backtick. Each add or delete reruns GiftCalc
' after changing LstGift, and every query goes through the shared MainCon connection.
Imports System.Data.SqlClient
Partial Public Class FrmComplementoryIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Enter, checks the chosen product, gift and tag number, then appends a row to LstGift; any
    ''' other key is marked handled.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = 13 Then
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRA7" Then

            Else

            End If


            ' Val of the text after the backtick gives the code, so "Ring…`42" gives 42; with no
            ' backtick InStr returns 0, the whole text is parsed, and a name-only entry yields 0
            ' and is rejected.
            If Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) = 0 Then
                MsgBox("Invalid ProductName")
                Exit Sub
            End If

            If Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1)) = 0 Then
                MsgBox("Invalid GiftNAme")
                Exit Sub
            End If
            Dim CAT As String = ""
            Dim Pur As Double = 0
            Dim StrSQ As String
            ' Reads the SubProduct row for the selected gift code and walks Product, ProductGroup,
            ' StockGroup, StockType and Metal through nested top 1 subqueries, returning stock
            ' type, metal code, numeric metal code, purity, category and category tax alongside
            ' ProCode.
            StrSQ = "Select D.BulkRate,(Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode,(select top 1 MetalCode from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
            StrSQ += "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
            StrSQ += "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
            StrSQ += "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode,"
            StrSQ += "(select top 1 Metal_Code from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
            StrSQ += "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
            StrSQ += "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
            StrSQ += "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code,"
            StrSQ += "(select top 1 Purity from StockType where StockTypeCode="
            StrSQ += "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
            StrSQ += "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
            StrSQ += "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,(Select top 1 Category from Product where ProCode=D.ProCode) Category,(Select top 1 Tax from Category where CategoryCode=(Select top 1 Category from Product where ProCode=D.ProCode)) Tax,ProCode "
            StrSQ &= " from SubProduct D where subcode =" & Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1))
            Dim RS As SqlDataReader
            RS = SKDATA(StrSQ, MainCon)
            Dim k As Integer = 0
            Dim mymetal As String = ""
            Dim MyStockTypeCode As Integer = 0
            Dim PCode As Integer = 0
            Pur = 0
            CAT = ""
            ' Only the first row is read, and null columns keep the defaults set just above, so a
            ' gift with no matching row leaves CAT empty and is stopped by the category check
            ' below.
            If RS.Read = True Then
                If IsDBNull(RS.Item("metalcode")) = False Then mymetal = RS.Item("metalcode")
                If IsDBNull(RS.Item("metal_code")) = False Then k = Val(RS.Item("metal_code") & "")
                If IsDBNull(RS.Item("StockTypeCode")) = False Then MyStockTypeCode = Val(RS.Item("StockTypeCode") & "")
                If IsDBNull(RS.Item("ProCode")) = False Then PCode = Val(RS.Item("ProCode") & "")
                If IsDBNull(RS.Item("purity")) = False Then Pur = RS.Item("Purity")
                If IsDBNull(RS.Item("Category")) = False Then CAT = RS.Item("Category")
            End If

            If Trim(CAT) = "" Then
                MsgBox("Invalid Category")
                Exit Sub
            End If

            If Trim(mymetal) = "" Then
                MsgBox("Invalid Metal")
                Exit Sub
            End If
            If Trim(TxtTagNo.Text) = "" Then
                MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "J.Doe")
                Exit Sub
            End If
            Dim Cnt As Integer = 0
            With LstGift
                For Cnt = 0 To .Items.Count - 1
                    ' SubItems(8) holds the tag number because index 0 is the item text; a tag
                    ' already in the list, compared case-insensitively after trimming, aborts the
                    ' add.
                    If UCase(Trim(TxtTagNo.Text)) = UCase(Trim(.Items(Cnt).SubItems(8).Text)) Then MsgBox("This TagNo Already Selected") : Exit Sub
                Next
                ' The serial number becomes the item text. Each SubItems.Add argument only seeds
                ' placeholder text that is overwritten at once, and the real column index is that
                ' argument plus one.
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1))
                ' The names are the text before the backtick, trimmed of the padding that LSet
                ' added when the combo was filled.
                .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(Mid(CmbProduct.Text, 1, InStr(Trim(CmbProduct.Text), "`") - 1))
                .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(Mid(CmbSubProduct.Text, 1, InStr(Trim(CmbSubProduct.Text), "`") - 1))
                .Items(.Items.Count - 1).SubItems.Add(4).Text = Val(TxtPieces.Text)
                .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(TxtRate.Text)
                .Items(.Items.Count - 1).SubItems.Add(6).Text = Val(TxtAmount.Text)
                .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(TxtTagNo.Text)
                .Items(.Items.Count - 1).SubItems.Add(8).Text = StrNonTag
                .Items(.Items.Count - 1).SubItems.Add(9).Text = Val(TxtWt.Text)
                .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(CAT)
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(mymetal)
                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(Pur)
                ' A purity of 0 is treated as 100 for the net weight only; the purity column has
                ' already stored 0.
                If Val(Pur) = 0 Then Pur = 100
                ' Net weight is gross weight times purity over 100, to three decimals: 10 at
                ' purity 91.6 gives 9.160, and at purity 0 gives 10.000.
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Format(Val(TxtWt.Text) * Val(Val(Pur) / 100), "0.000")
                GiftCalc()
                ' Product, gift and pieces stay filled, so further tags of the same gift can be
                ' entered straight away.
                TxtTagNo.Text = "" : TxtRate.Text = "" : TxtAmount.Text = ""
                TxtTagNo.Focus()
            End With
        Else : e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On Enter, looks up the selected sub product, copies its Rate into TxtRate and sets pieces to
    ''' 1; a null rate becomes 0 through Val.
    ''' </summary>
    Private Sub CmbSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSubProduct.KeyDown
        If e.KeyCode = 13 Then
            If Val(Mid(CmbSubProduct.Text, InStr(Trim(CmbSubProduct.Text), "`") + 1)) = 0 Then
                MsgBox("Invalid SubProduct")
                Exit Sub
            End If
            Dim RS As SqlDataReader
            RS = SKDATA("select * from subproduct where subcode=" & Val(Mid(CmbSubProduct.Text, InStr(Trim(CmbSubProduct.Text), "`") + 1)), MainCon)
            If RS.Read = True Then
                TxtRate.Text = Val(RS!Rate & "")
                TxtPieces.Text = 1
                TxtPieces.Focus()
            Else : MsgBox("Invalid Gift Product")
            End If

        Else

        End If
    End Sub

    ''' <summary>
    ''' Enter confirms the product and fills CmbSubProduct with its sub products sorted by name; F1
    ''' (key code 112) reloads CmbProduct with every product whose active flag is not N.
    ''' </summary>
    Private Sub CmbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbProduct.KeyDown
        If e.KeyCode = 13 Then
            With CmbSubProduct
                MainForm.StrSql = New Data.SqlClient.SqlCommand("select * from Product where Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)), MainCon)
                ' The shared connection is closed before Open because Open fails on a connection
                ' that is already open, such as one left open by an earlier reader.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                .Items.Clear()
                ' The product must exist before its sub products are listed; otherwise focus goes
                ' back to CmbProduct.
                If MainForm.RSS.Read = True Then
                    .Items.Clear()
                    MainForm.StrSql = New Data.SqlClient.SqlCommand("select *  from SubProduct where Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) & " order by SubProName", MainCon)
                    If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                    MainForm.StrSql.Connection.Open()
                    MainForm.StrSql.ExecuteNonQuery()
                    MainForm.RSS = MainForm.StrSql.ExecuteReader
                    ' R counts the entries added, so the first one can be preselected and an empty
                    ' list reported.
                    R = 0
                    While MainForm.RSS.Read = True
                        ' Each entry is the name padded to 100 characters, a backtick and the
                        ' code, the format the other handlers parse.
                        .Items.Add(LSet(Trim(MainForm.RSS!SubProName & ""), 100) & "`" & IIf(MainForm.RSS!SubCode & "" = "", "", MainForm.RSS!SubCode))
                        R = R + 1
                    End While
                    If R > 0 Then
                        .Text = .Items(0)
                        .Focus()
                    Else : MsgBox("SubProduct Does't Exist") : CmbProduct.Focus()
                    End If
                Else : MsgBox("Please select ProName") : CmbProduct.Focus()
                End If
            End With
        ElseIf e.KeyCode = 112 Then
            With CmbProduct
                .Items.Clear()
                MainForm.StrSql = New Data.SqlClient.SqlCommand("select ProName,ProCode from Product  where isnull(active,'')<>'N' order by ProName", MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read = True
                    .Items.Add(LSet(Trim(MainForm.RSS!ProName & ""), 100) & "`" & IIf(MainForm.RSS!ProCode & "" = "", "", MainForm.RSS!ProCode))
                    R = R + 1
                End While
                ' The first product is shown as the combo text when any exist; focus stays on
                ' CmbProduct.
                If R > 0 Then
                    .Text = .Items(0)
                End If
            End With
        End If
    End Sub


    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Swallowing every character stops the amount being typed; Enter still reaches the KeyDown
    ''' handler that adds the row.
    ''' </summary>
    Private Sub TxtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Escape returns to product selection. Delete removes the first selected row, renumbers the
    ''' serials from 1 so they stay consecutive, and reruns GiftCalc.
    ''' </summary>
    Private Sub LstGift_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstGift.KeyDown
        Dim I As Integer
        With LstGift
            If e.KeyCode = Windows.Forms.Keys.Escape Then
                CmbProduct.Focus()
            ElseIf e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                GiftCalc()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enter moves focus from the project combo to the bill number.
    ''' </summary>
    Private Sub cboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboProject.KeyDown
        If e.KeyCode = 13 Then
            TxtBillNo.Focus()
        End If
    End Sub

    Private Sub cboProject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProject.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' The rate can't be typed; it is filled from the sub product lookup.
    ''' </summary>
    Private Sub TxtRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRate.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Selecting the whole tag number on entry lets a newly typed tag replace any existing text.
    ''' </summary>
    Private Sub TxtTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Enter
        BackColorSk(sender, 1)
        TxtTagNo.SelectionStart = 0 : TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
    End Sub
End Class
