' Recalculates an estimate's stone, diamond, sale, tax and total figures from the form's current
' fields, and renumbers the visible rows of a flex grid. Calc first decides rate mode from two
' database lookups: the selected sub-product's SalCal flag, or a matching HmMcWastage slab for the
' FIXWASTAGE customer. It then sums the stone list LstSt into separate diamond and non-diamond
' boxes. Last, it builds the sale amount, tax and total by a formula chosen by transaction type
' and rate mode. Calc reads the form-level values Wastage, HM, Mc and Tax, so these must be set
' before it runs. SnoFill writes serial numbers into the grid, then moves the cursor to the grid's
' last row.
Imports System.Data.SqlClient


Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common


Imports System.Security
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO.Packaging
Imports System.Net.Mime.MediaTypeNames

Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub Calc()
        ' Rate mode starts off each call and is switched on by either lookup below; on the sales
        ' side it drops the metal value (weight times rate) from the sale amount.
        StrRateMode = False
        Dim RsTemp As SqlDataReader
        ' The code is taken from the text after the backtick: "RING`12" gives InStr 5, so Mid
        ' starts at 6 and Val gives 12. With no backtick, InStr is 0, Mid returns the whole text
        ' and Val of leading letters gives 0.
        RsTemp = conset.SKDATA("Select * from SubProduct with (nolock) where isnull(SalCal,'')='R' and Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))), conset.MainCon)
        If RsTemp.Read() Then StrRateMode = True
        Dim HmMcCusPtr As Double = 0
        ' The FIXWASTAGE customer's code is used below as the cuscode filter for wastage slabs.
        RsTemp = conset.SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", conset.MainCon)
        If RsTemp.Read() Then
            If Not RsTemp!CusCode Is DBNull.Value Then HmMcCusPtr = Val(RsTemp!cuscode)
            ' This stops only when the customer row exists and its code is null or 0; when no row
            ' is found, HmMcCusPtr stays 0 and the slab query runs with cuscode=0.
            If Val(HmMcCusPtr) = 0 Then
                MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                Exit Sub
            End If
        End If
        ' Both queries need a slab that is not deleted, has a nonzero Rate, covers the net weight
        ' (formatted to three decimals) between FromWeight and ToWeight, and matches size and tag
        ' type; the flag picks a sub-product or a product match.
        If SubProductWiseWastage = True Then
            RsTemp = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and " _
                                   & " isnull(Rate,0)<>0 and cuscode=" & Val(HmMcCusPtr) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight" _
                                   & " and ToWeight and subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) _
                                   & " and sizecode=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & " and isnull(tagtype,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & "", conset.MainCon)
        Else
            RsTemp = conset.SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and " _
                                   & " isnull(Rate,0)<>0 and cuscode=" & Val(HmMcCusPtr) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight" _
                                   & " and ToWeight and Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) _
                                   & " and sizecode=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & " and isnull(tagtype,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & "", conset.MainCon)
        End If

        If RsTemp.Read() Then StrRateMode = True
        Dim I As Integer
        I = 0
        Dim Lvwst As ListView
        Lvwst = LstSt
        ' Totals are zeroed and piece counts blanked so the loop adds onto a fresh sum each call.
        TxtTotStAmt.Text = 0
        TxtTotDiaAmt.Text = 0
        TxtTotDiaWt.Text = 0
        TxtTotStWt.Text = 0
        TxtStnTax.Text = 0
        TxtDiaTax.Text = 0
        TxtTotDiaWtTot.Text = 0
        TxtTotDiaWtCt.Text = 0
        TxtTotDiaWtGm.Text = 0
        TxtTotStWtTot.Text = 0
        TxtTotStWtCt.Text = 0
        TxtTotStWtGm.Text = 0

        TxtDiamondPcs.Text = ""
        TxtStonePcs.Text = ""


        ' A row whose column 14 is "D" counts as diamond and anything else as stone; columns 5, 6,
        ' 17, 18, 19, 20 and 21 feed pieces, weight, tax, amount, and the total, Ct and Gm weight
        ' boxes.
        For I = 0 To Lvwst.Items.Count - 1

            If UCase(Trim(Lvwst.Items(I).SubItems(14).Text)) = "D" Then
                TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(Lvwst.Items(I).SubItems(6).Text)
                TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(Lvwst.Items(I).SubItems(18).Text)
                TxtDiaTax.Text = Val(TxtDiaTax.Text) + Val(Lvwst.Items(I).SubItems(17).Text)
                TxtTotDiaWtCt.Text = Val(TxtTotDiaWtCt.Text) + Val(Lvwst.Items(I).SubItems(20).Text)
                TxtTotDiaWtGm.Text = Val(TxtTotDiaWtGm.Text) + Val(Lvwst.Items(I).SubItems(21).Text)
                TxtTotDiaWtTot.Text = Val(TxtTotDiaWtTot.Text) + Val(Lvwst.Items(I).SubItems(19).Text)
                TxtDiamondPcs.Text = Val(TxtDiamondPcs.Text) + Val(Lvwst.Items(I).SubItems(5).Text)
            Else
                TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(Lvwst.Items(I).SubItems(6).Text)
                TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(Lvwst.Items(I).SubItems(18).Text)
                TxtStnTax.Text = Val(TxtStnTax.Text) + Val(Lvwst.Items(I).SubItems(17).Text)
                TxtTotStWtCt.Text = Val(TxtTotStWtCt.Text) + Val(Lvwst.Items(I).SubItems(20).Text)
                TxtTotStWtGm.Text = Val(TxtTotStWtGm.Text) + Val(Lvwst.Items(I).SubItems(21).Text)
                TxtTotStWtTot.Text = Val(TxtTotStWtTot.Text) + Val(Lvwst.Items(I).SubItems(19).Text)
                TxtStonePcs.Text = Val(TxtStonePcs.Text) + Val(Lvwst.Items(I).SubItems(5).Text)
            End If
        Next

        ' Weights are rounded to two decimals, then shown with three: 1.236 becomes "1.24", then
        ' "1.240". Totals of zero or less are blanked.
        If Val(TxtTotStWt.Text) > 0 Then
            TxtTotStWt.Text = Format(Val(Format(Val(TxtTotStWt.Text), "0.00")), "0.000")
        Else
            TxtTotStWt.Text = ""
        End If

        If Val(TxtStonePcs.Text) > 0 Then
            TxtStonePcs.Text = Format(Val(TxtStonePcs.Text), "0")
        Else
            TxtStonePcs.Text = ""
        End If

        If Val(TxtDiamondPcs.Text) > 0 Then
            TxtDiamondPcs.Text = Format(Val(TxtDiamondPcs.Text), "0")
        Else
            TxtDiamondPcs.Text = ""
        End If

        If Val(TxtTotDiaWt.Text) > 0 Then
            TxtTotDiaWt.Text = Format(Val(Format(Val(TxtTotDiaWt.Text), "0.00")), "0.000")
        Else
            TxtTotDiaWt.Text = ""
        End If

        If Val(TxtTotStAmt.Text) > 0 Then
            TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00")
        Else
            TxtTotStAmt.Text = ""
        End If

        If Val(TxtTotDiaAmt.Text) > 0 Then
            TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00")
        Else
            TxtTotDiaAmt.Text = ""
        End If

        ' For purchase and exchange, wastage is subtracted from net weight. The first sale amount
        ' (metal, HM, Mc, other and per-piece charges) is the tax base. Example: net 10, wastage
        ' 0.5, rate 100, HM 20, Mc 30 gives 1000; Tax 3 gives 30.0, plus the stone and diamond
        ' tax.
        If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
            TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
            ' The sale amount is rebuilt with the diamond and stone amounts and their taxes added,
            ' and the total subtracts the tax.
            TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
        Else

            ' These company codes run the same formulas as the Else branch below.
            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" _
                Or UCase(Trim(conset.compcode)) = "SRR88" Then
                ' In rate mode, weight times rate is left out, so only HM, Mc, other and per-piece
                ' charges form the tax base.
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    ' The second pass adds the diamond and stone amounts less their own taxes,
                    ' unlike purchase, which adds those taxes.
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    ' Without rate mode, wastage is added to net weight: with net 10, wastage 0.5
                    ' and rate 100, the metal value is 1050.
                    TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            Else
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            End If
            ' On the sales side the total is the sale amount plus tax.
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
        End If
        Lvwst = Nothing
    End Sub
    Private Sub TxtDealerTagID_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtDealerTagID.KeyDown
        ' Enter moves focus on to the product combo.
        If e.KeyCode = Keys.Enter Then CboProName.Focus()
    End Sub
    ''' <summary>
    ''' Numbers only visible rows, 1, 2, 3 and so on, from grid row 1 on, since row 0 is the header.
    ''' Hidden rows are skipped and keep whatever value they had. The grid named MsfPU gets numbers
    ''' in column 0; any other grid gets them in column 77.
    ''' </summary>
    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim I, II As Integer, Speed As Double
        II = 0
        I = 0
        Speed = 0
        With MsfFill
            For II = 1 To .Rows.Count - 1
                If .Rows(II).Visible = True Then
                    I = I + 1
                    If MsfFill.Name = "MsfPU" Then
                        .Item(II, 0) = I
                    Else
                        .Item(II, 77) = I
                    End If
                End If
            Next II
            ' The cursor goes to the last row and the column after the number column. When the
            ' grid has only its header row, Rows.Count - 1 is 0, so the header row is selected.
            .Row = .Rows.Count - 1
            If MsfFill.Name = "MsfPU" Then
                .Col = 1
            Else
                .Col = 78
            End If
            .Focus()
        End With
    End Sub

End Class
