' Handles keyboard and focus events for the bill number, bullion rate and product fields of a
' delivery challan form, reading and writing other controls on the form as it goes. Enter on the
' bill number checks DeliveryChallan for a matching live invoice for the chosen party and then
' tabs on. Enter on the product loads its Product row, then either fills the sub-product list or
' applies the product's defaults and moves on to purity. Escape on the product totals the entered
' lines and then either opens the outstanding grid or calls SAVE. Party, product and sub-product
' codes travel as the number after a backquote in combo text.
Imports System.Data.SqlClient
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Private Sub TxtBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillNo.KeyDown
        Dim RO As SqlDataReader
        Dim StrSql As String
        If e.KeyCode = Keys.Enter Then
            If EntMode = 1 Then
                ' In add mode (EntMode 1), any undeleted challan with the same invoice number for
                ' this party counts as a match. The party code is parsed from the text after the
                ' backquote, so "RAVI`45" gives CusCode=45.
                StrSql = "Select * from DeliveryChallan where isnull(de,'')<>'Y' and isnull(InvoiceNo,'')='" & Replace(Trim(TxtBillNo.Text), "'", "''") & "' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            Else
                ' In other modes, rows whose BillNo equals EBillNo are excluded, so the challan
                ' being edited does not match itself. Single quotes are doubled before the text
                ' goes into the SQL string.
                StrSql = "Select * from DeliveryChallan where isnull(de,'')<>'Y' and isnull(InvoiceNo,'')='" & Replace(Trim(TxtBillNo.Text), "'", "''") & "' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(BillNo,'')<>'" & Replace(Trim(EBillNo), "'", "''") & "'"
            End If
            RO = SKDATA(StrSql, TranCon)
            If RO.Read = True Then
                ' No is the default button. Answering No exits before the tab, so focus stays on
                ' the bill number; Yes, or no match at all, moves on.
                If MsgBox("This BillNo " & Trim(TxtBillNo.Text) & " Already Exist. Are You Allow", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
            End If
            SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub TxtBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Leave
        ' Called with 0 on leave, where the enter handler shown calls it with 1.
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBullion_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBullion.Enter
        ' The box is overwritten on every entry, so a hand-typed rate is replaced when the field
        ' is re-entered. The rate comes from bullionJewel for the bill date, using the code held
        ' in the GOLDBULLIONRATECODE parameter.
        TxtBullion.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("GOLDBULLIONRATECODE", "ParamDouble")), "SRate")), "0.00")
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBullion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBullion.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SkCheck sets SkChk. The flag is put back to False after use so that the next Enter
            ' starts from a fresh check.
            SkCheck(sender, 6)
            If SkChk = True Then
                ' For company code SRR10 the product is preset by direction, so the code after the
                ' backquote is ready when the product handler parses it.
                If UCase(Trim(compcode)) = "SRR10" Then
                    If CboRecIss.Text = "ISSUE" Then
                        CmbProduct.Text = "METAL`2"
                    Else
                        CmbProduct.Text = "GOLD ORNAMENTS`1"
                    End If
                End If
                ' The same Enter key event is forwarded to the ChkLot handler to continue the
                ' entry chain.
                ChkLot_KeyDown(ChkLot, e)
                SkChk = False
            End If
        End If
    End Sub

    Private Sub TxtBullion_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBullion.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbProduct.KeyDown
        If e.KeyCode = Keys.Enter Then

            With CmbSubProduct
                ' The product code is the number after the backquote, e.g. "GOLD ORNAMENTS`1"
                ' gives Procode=1. With no backquote, InStr returns 0, Mid takes the whole text
                ' and Val yields 0.
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Product where isnull(active,'')<>'N' and Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)), MainCon)
                ' A connection that is not closed is closed first, so that Open does not fail on
                ' an already open connection.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                .Items.Clear()
                If MainForm.RSS.Read = True Then
                    MetalType = Trim(MainForm.RSS.Item("MetalType") & "")
                    ' A blank MetalType falls back to "O".
                    If Trim(MetalType) = "" Then MetalType = "O"
                    If MainForm.RSS.Item("Purity") IsNot DBNull.Value Then TxtPurity.Text = Format(Val(MainForm.RSS.Item("Purity")), "0.00")
                    If MainForm.RSS.Item("Purity") IsNot DBNull.Value Then TxtPurit.Text = Format(Val(MainForm.RSS.Item("Purity")), "0.00")
                    ' SubPro "Y" sends the user to pick a sub-product. Any other value takes
                    ' weight, pieces and purity defaults straight from this Product row.
                    If Trim(MainForm.RSS.Item("SubPro") & "") = "Y" Then
                        .Items.Clear()
                        ' If CboMetalType starts with M, all active sub-products of the product
                        ' are listed. Otherwise, with ChkVendorProduct ticked, only sub-codes
                        ' found in SmithHmMcWastage for this party are listed.
                        If UCase(Mid(Trim(CboMetalType.Text), 1, 1)) = "M" Then
                            MainForm.StrSql = New SqlClient.SqlCommand("select *  from SubProduct where isnull(active,'')<>'N' and Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) & " order by SubProName", MainCon)
                        Else
                            If ChkVendorProduct.Checked = True Then
                                MainForm.StrSql = New SqlClient.SqlCommand("select *  from SubProduct where isnull(active,'')<>'N' and Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) & " and Subcode in(Select SubCode from SmithHmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ") order by SubProName", MainCon)
                            Else
                                MainForm.StrSql = New SqlClient.SqlCommand("select *  from SubProduct where isnull(active,'')<>'N' and Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) & " order by SubProName", MainCon)
                            End If
                        End If
                        If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                        MainForm.StrSql.Connection.Open()
                        MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader
                        R = 0
                        While MainForm.RSS.Read
                            ' Entries keep the "Name`Code" form so later code can read the code
                            ' after the backquote; a null SubCode leaves just "Name`".
                            .Items.Add(Trim(MainForm.RSS.Item("SubProName") & "") & "`" & IIf(MainForm.RSS.Item("SubCode") & "" = "", "", MainForm.RSS.Item("SubCode")))
                            R = R + 1
                        End While
                        ' R counts the rows read. With at least one row, the first is selected and
                        ' focus moves on; with none, the user is sent back to the product.
                        If R > 0 Then
                            .Text = .Items(0)
                            .Focus()
                        Else
                            MsgBox("SubProduct Does't Exist")
                            CmbProduct.Focus()
                        End If
                    Else
                        ' Fields are cleared first, so values from the previous product do not
                        ' remain when this product's columns are null.
                        TxtPureWeight.Text = ""
                        TxtWeight.Text = ""
                        TxtPieces.Text = ""
                        DefaultWt = 0
                        If MainForm.RSS.Item("Purity") IsNot DBNull.Value Then TxtPurity.Text = Format(Val(MainForm.RSS.Item("Purity")), "0.00")
                        If MainForm.RSS.Item("Purity") IsNot DBNull.Value Then TxtPurit.Text = Format(Val(MainForm.RSS.Item("Purity")), "0.00")
                        If MainForm.RSS.Item("DefaultWeight") IsNot DBNull.Value Then
                            TxtWeight.Text = Format(Val(MainForm.RSS.Item("DefaultWeight")), "0.000")
                            DefaultWt = Format(Val(MainForm.RSS.Item("DefaultWeight")), "0.000")
                        End If
                        If MainForm.RSS.Item("Pieces") IsNot DBNull.Value Then TxtPieces.Text = Format(Val(MainForm.RSS.Item("Pieces")), "0.0")
                        ' A CASH product skips purity and goes to the amount; only the first 50
                        ' characters, trimmed, are compared.
                        If Trim(Mid(CmbProduct.Text, 1, 50)) = "CASH" Then
                            TxtAmount.Focus()
                        Else
                            TxtPurity.Focus()
                            TxtPurity_KeyDown(TxtPurity, e)
                        End If
                    End If

                Else
                    ' Reached when no active Product row has the parsed code, including code 0.
                    MsgBox("Please select ProName")
                    CmbProduct.Focus()
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            Dim L As Integer = 0
            With LstAdd
                TxtBalWeight.Text = ""
                TxtAmount.Text = ""
                TxtCurWeight.Text = ""
                TxtCurAmount.Text = ""
                ' Column 6 weight is summed only for rows whose column 7 is zero, while the column
                ' 15 amount is summed for every row. For example, rows (10.5, col7 0) and (2.0,
                ' col7 3) give TxtCurWeight "10.500", and a zero total shows as blank.
                For L = 0 To .Items.Count - 1
                    If Val(.Items.Item(L).SubItems.Item(7).Text) = 0 Then TxtCurWeight.Text = IIf(Val(TxtCurWeight.Text) + Val(.Items.Item(L).SubItems.Item(6).Text) = 0, "", Format(Val(TxtCurWeight.Text) + Val(.Items.Item(L).SubItems.Item(6).Text), "0.000"))  ' 6-Weitg
                    TxtCurAmount.Text = IIf(Val(TxtCurAmount.Text) + Val(.Items.Item(L).SubItems.Item(15).Text) = 0, "", Format(Val(TxtCurAmount.Text) + Val(.Items.Item(L).SubItems.Item(15).Text), "0.00"))
                Next
                ' Balance is the opening figure plus the current total, e.g. TxtOpAmt 100 and
                ' TxtCurAmount 50.5 give "150.50".
                TxtBalamount.Text = IIf(Val(TxtOpAmt.Text) + Val(TxtCurAmount.Text) = 0, "", Format(Val(TxtOpAmt.Text) + Val(TxtCurAmount.Text), "0.00"))
                TxtBalWeight.Text = IIf(Val(TxtOpWeight.Text) + Val(TxtCurWeight.Text) = 0, "", Format(Val(TxtOpWeight.Text) + Val(TxtCurWeight.Text), "0.000"))
            End With
            If ChkOpe.Checked = True Then FillDetails(True)
            ' More than one row means the grid holds data beyond its first row. In that case the
            ' frame is shown and focus goes to row 1, column 6; otherwise the challan is saved
            ' directly.
            If MsfOutStanding.Rows.Count > 1 Then
                FrameOutStanding.Visible = True
                FrameOutStanding.Width = 991
                FrameOutStanding.Height = 165

                MsfOutStanding.Row = 1
                MsfOutStanding.Col = 6
                MsfOutStanding.Focus()
                MsfOutStanding.Focus()
            Else
                SAVE()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 calls Product.
            Product()
        End If
    End Sub

    Private Sub CmbProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbSubProduct_Format(ByVal sender As Object, ByVal e As System.Windows.Forms.ListControlConvertEventArgs) Handles CmbSubProduct.Format

    End Sub

End Class
