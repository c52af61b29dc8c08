' Runs the keyboard and focus events for the party, bill number, bullion rate and product fields
' of the transaction entry form. Combo texts hold a name and a code split by a backtick, and the
' code after it is read with InStr, Mid and Val. Enter on the bill number looks for an existing
' purchase invoice for the party before tabbing on. Enter on the product loads that product's
' details and then either fills the sub-product list or moves on to purity. Escape totals the
' entered rows, then either opens the outstanding grid or saves.
Imports System.Data.SqlClient
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form
#Region "Dec"
#End Region

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter looks for a purchase with the same invoice number and party code that is not marked
    ''' deleted. Outside EntMode 1, rows whose BillNo equals EBillNo are left out, so the bill being
    ''' edited does not match itself. Answering No exits before the Tab, which leaves focus on the
    ''' bill number.
    ''' </summary>
    Private Sub TxtBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RsVouNo As SqlClient.SqlDataReader
            Dim MyStr As String
            If EntMode = 1 Then
                ' The party code is the text after the backtick, so "ABC`15" gives 15. Text with
                ' no backtick gives InStr 0, so the whole text goes to Val. Doubling single quotes
                ' keeps the typed number inside the SQL string literal.
                MyStr = "Select top 1 InvoiceNo from .dbo.DPurchase with (nolock) where isnull(de,'')<>'Y' and isnull(InvoiceNo,'')='" & Replace(Trim(TxtBillNo.Text), "'", "''") & "' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            Else
                MyStr = "Select top 1 InvoiceNo from .dbo.DPurchase with (nolock) where isnull(de,'')<>'Y' and isnull(InvoiceNo,'')='" & Replace(Trim(TxtBillNo.Text), "'", "''") & "' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(BillNo,'')<>'" & Replace(Trim(EBillNo), "'", "''") & "'"
            End If
            RsVouNo = SKDATA(MyStr, TranCon)
            If RsVouNo.Read = True Then
                If MsgBox("This BillNo " & Trim(TxtBillNo.Text) & " Already Exist. Are You Allow", vbCritical + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub
            End If
            ' Reached when there is no match or the user answers Yes, and moves focus on like a
            ' Tab key.
            SendKeys.Send("{Tab}")
        End If
    End Sub

    Private Sub TxtBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBullion_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBullion.Enter
        ' Each time the box gets focus it is overwritten with the SRate value from bullionJewel.
        ' That call takes the bill date and the GOLDBULLIONRATECODE parameter, and the result is
        ' shown to two decimals.
        TxtBullion.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("GOLDBULLIONRATECODE", "ParamDouble")), "SRate")), "0.00")
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBullion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBullion.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Focus moves on only when SkCheck with 6 leaves SkChk True. SkChk is reset to False
            ' afterwards, so a stale True does not carry into the next check.
            SkCheck(sender, 6)
            If SkChk = True Then
                ' For this company code the product is preset from the direction chosen: ISSUE
                ' picks product code 2 and anything else picks code 1.
                If UCase(Trim(compcode)) = "SRR10" Then
                    If CboRecIss.Text = "ISSUE" Then
                        CmbProduct.Text = "METAL`2"
                    Else
                        CmbProduct.Text = "GOLD ORNAMENTS`1"
                    End If
                End If
                ChkLot.Focus()
                SkChk = False
            End If
        End If
    End Sub

    Private Sub TxtBullion_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBullion.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter loads the chosen product and routes to the sub-product list or the weight fields.
    ''' Escape totals the list and finishes the entry. F1 opens Product.
    ''' </summary>
    Private Sub CmbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            With CmbSubProduct
                MainForm.StrSql = New SqlClient.SqlCommand("select MetalType,Purity,SubPro,DefaultWeight,Pieces from .dbo.Product with (nolock) where isnull(active,'')<>'N' and Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)), MainCon)
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                .Items.Clear()
                If MainForm.RSS.Read = True Then
                    MetalType = Trim(MainForm.RSS!MetalType & "")
                    ' A blank metal type is stored as "O".
                    If Trim(MetalType) = "" Then MetalType = "O"
                    If MainForm.RSS!Purity Is DBNull.Value = False Then TxtPurity.Text = Format(Val(MainForm.RSS!Purity), "0.00")
                    If MainForm.RSS!Purity Is DBNull.Value = False Then TxtPurit.Text = Format(Val(MainForm.RSS!Purity), "0.00")
                    ' A SubPro flag of "Y" means the product is split into sub-products, so the
                    ' list is filled and the user picks one. Any other value fills the default
                    ' weight and pieces directly.
                    If IIf(MainForm.RSS!SubPro & "" = "", "", Trim(MainForm.RSS!SubPro & "")) = "Y" Then
                        .Items.Clear()
                        ' A metal type starting with "M" lists every active sub-product. With the
                        ' vendor box checked, only sub-codes in SmithHmMcWastage for this party
                        ' are listed. Otherwise every active sub-product is listed.
                        If UCase(Mid(Trim(CboMetalType.Text), 1, 1)) = "M" Then
                            MainForm.StrSql = New SqlClient.SqlCommand("select SubProName,SubCode  from .dbo.SubProduct with (nolock) where isnull(active,'')<>'N' and Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) & " order by SubProName", MainCon)
                        ElseIf ChkVendorProduct.Checked = True Then
                            MainForm.StrSql = New SqlClient.SqlCommand("select SubProName,SubCode  from .dbo.SubProduct with (nolock) where isnull(active,'')<>'N' and Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) & " and Subcode in(Select SubCode from SmithHmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ") order by SubProName", MainCon)
                        Else
                            MainForm.StrSql = New SqlClient.SqlCommand("select SubProName,SubCode  from .dbo.SubProduct with (nolock) where isnull(active,'')<>'N' and Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) & " order by SubProName", MainCon)
                        End If
                        If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
                        MainForm.StrSql.Connection.Open()
                        MainForm.StrSql.ExecuteNonQuery()
                        MainForm.RSS = MainForm.StrSql.ExecuteReader
                        ' R counts the sub-products read. Zero shows a message and returns focus
                        ' to the product box.
                        R = 0
                        While MainForm.RSS.Read = True
                            ' Each item is stored as "name`code", the same backtick form used by
                            ' the other combos.
                            .Items.Add(Trim(MainForm.RSS!SubProName & "") & "`" & IIf(MainForm.RSS!SubCode & "" = "", "", MainForm.RSS!SubCode))
                            R += 1
                        End While
                        If R > 0 Then
                            .Text = .Items(0)
                            .Focus()
                        Else
                            MsgBox("SubProduct Does't Exist")
                            CmbProduct.Focus()
                        End If
                    Else
                        ' The fields are cleared first, so a null column leaves a box empty rather
                        ' than keeping the previous product's value.
                        TxtPureWeight.Text = ""
                        TxtWeight.Text = ""
                        TxtPieces.Text = ""
                        DefaultWt = 0
                        If MainForm.RSS!Purity Is DBNull.Value = False Then TxtPurity.Text = Format(Val(MainForm.RSS!Purity), "0.00")
                        If MainForm.RSS!Purity Is DBNull.Value = False Then TxtPurit.Text = Format(Val(MainForm.RSS!Purity), "0.00")
                        ' DefaultWt keeps the product's default weight, or 0 when the column is
                        ' null.
                        If MainForm.RSS!DefaultWeight Is DBNull.Value = False Then TxtWeight.Text = Format(Val(MainForm.RSS!DefaultWeight), "0.000") : DefaultWt = Format(Val(MainForm.RSS!DefaultWeight), "0.000")
                        If MainForm.RSS!Pieces Is DBNull.Value = False Then TxtPieces.Text = Format(Val(MainForm.RSS!Pieces), "0.0")
                        If Trim(Mid(CmbProduct.Text, 1, 50)) = "CASH" Then TxtAmount.Focus() : Exit Sub
                        TxtPurity.Focus()
                        ' The same Enter event args are passed to the purity handler, so its Enter
                        ' handling runs at once.
                        TxtPurity_KeyDown(TxtPurity, e)
                    End If
                Else
                    MsgBox("Please select ProName")
                    CmbProduct.Focus()
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            Dim I As Int32
            I = 0
            With LstAdd
                TxtBalWeight.Text = ""
                TxtAmount.Text = ""
                TxtSAmount = 0 : TxtSTax = 0
                TxtCurWeight.Text = ""
                TxtCurAmount.Text = ""
                For I = 0 To .Items.Count - 1
                    ' Weight adds column 6 only from rows whose column 7 is zero, while amount
                    ' adds column 15 from every row. For example, weights 10.000 and 5.000 with
                    ' column 7 values 0 and 1 give a current weight of 10.000. A total of zero is
                    ' shown blank.
                    If Val(.Items(I).SubItems(7).Text) = 0 Then TxtCurWeight.Text = IIf(Val(TxtCurWeight.Text) + Val(.Items(I).SubItems(6).Text) = 0, "", Format(Val(TxtCurWeight.Text) + Val(.Items(I).SubItems(6).Text), "0.000"))
                    TxtCurAmount.Text = IIf(Val(TxtCurAmount.Text) + Val(.Items(I).SubItems(15).Text) = 0, "", Format(Val(TxtCurAmount.Text) + Val(.Items(I).SubItems(15).Text), "0.00"))
                Next
                ' Balance is opening plus current, so an opening amount of 100 and a current
                ' amount of 50 give 150.00.
                TxtBalamount.Text = IIf(Val(TxtOpAmt.Text) + Val(TxtCurAmount.Text) = 0, "", Format(Val(TxtOpAmt.Text) + Val(TxtCurAmount.Text), "0.00"))
                TxtBalWeight.Text = IIf(Val(TxtOpWeight.Text) + Val(TxtCurWeight.Text) = 0, "", Format(Val(TxtOpWeight.Text) + Val(TxtCurWeight.Text), "0.000"))
            End With
            If ChkOpe.Checked = True Then FillDetails(True)
            ' Row 0 of the grid is the header, so more than one row means outstanding entries
            ' exist. The frame opens on row 1, column 6 for the user to work through. With no
            ' entries the transaction is saved directly.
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
            Product()
        End If
    End Sub
    Private Sub CmbProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbSubProduct_Format(ByVal sender As Object, ByVal e As System.Windows.Forms.ListControlConvertEventArgs) Handles CmbSubProduct.Format

    End Sub
End Class
