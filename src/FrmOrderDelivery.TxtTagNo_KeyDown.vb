' Looks up the tag number typed in TxtTagNo and loads that piece's details into the form. Enter
' does the lookup, and so does F3 after its refill. It checks the order number and the tag, and
' rejects a tag already used on another grid row. It then queries the Taged, NonTaged, NonTagStone
' and TagStone tables in turn until one returns rows, with BStep recording which table answered.
' From the first row it fills the weight, piece, wastage, MC and HM fields, derives the rate from
' the product hierarchy, lists the tag's stones in LstSt and prices the line. Home instead resets
' the stone list and tag fields and passes control to TxtDealerTagID.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only F3, Home and Enter do any work; every other key returns at once. The shared form fields
    ''' set here (CounterCode, PC, Tag_No, Certificate, IntLineSet, Wastage, Mc, HM, Tax and the P*
    ''' purchase-cost fields) are read later by Calc, FillSA and Fills, so they must be assigned
    ''' before those calls at the end.
    ''' </summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtTagNo.KeyDown
        Dim TagCon As SqlConnection
        Dim TagStr As String = ""
        ' F1 is ignored before anything is declared or cleared.
        If e.KeyCode = Keys.F1 Then Exit Sub
        Dim CtRs As SqlDataReader
        Dim K As Long
        Dim StnProCode, StnSizeCode, StnSubCode As Integer
        ' F3 refills through FillNonTagIDs and then does not exit. It falls through into the same
        ' validation and lookup as Enter, but unlike Enter it keeps the current StrMakerCode.
        If e.KeyCode = Keys.F3 Then
            FillNonTagIDs()
        ElseIf e.KeyCode = Keys.Home Then
            ' Home performs a full reset without any lookup. It rebuilds the stone list's columns,
            ' blanks the tag shadow fields and zeroes the purchase-cost fields, then hands over to
            ' the dealer tag ID box.
            CounterCode = 0
            LstSt.Clear()
            LstSt.Items.Clear()
            ' This defines 36 columns, index 0 to 35. The stone rows added further down write
            ' SubItems by these indexes (3 Procode, 8 Amount, 16 TaxPer, 18 Total, 35 PC, and so
            ' on). Adding, removing or reordering a column here or in the identical block below
            ' shifts every one of those writes.
            LstSt.Columns.Add("Rno", 25, HorizontalAlignment.Left)
            LstSt.Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Home", 25, HorizontalAlignment.Left)
            LstSt.Columns.Add("Procode", 0, HorizontalAlignment.Right)
            LstSt.Columns.Add("Subcode", 0, HorizontalAlignment.Right)
            LstSt.Columns.Add("Pcs", 50, HorizontalAlignment.Right)
            LstSt.Columns.Add("Weight", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Rate", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Amount", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StProcode", 150, HorizontalAlignment.Right)
            LstSt.Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            LstSt.Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StoneCalc", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("StoneLine", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("D/St", 40, HorizontalAlignment.Right) 'D/St
            LstSt.Columns.Add("Category", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Tax", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Total", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DiaStWt", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DiaStWtCt", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DiaStWtGM", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Settings", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("SalesCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("SalesTaxCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Counter", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StSizeCode", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("TagType", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("StTagType", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("DealerTagID", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("OrderRemarks", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Maker", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("Certificate", 75, HorizontalAlignment.Left)
            LstSt.Columns.Add("PC", 75, HorizontalAlignment.Left)
            TxtTagDiaAmt.Text = ""
            TxtTagDiaWt.Text = ""
            TxtTagNetWt.Text = ""
            TxtTagPcs.Text = ""
            TxtTagRateId.Text = ""
            TxtTagStAmt.Text = ""
            TxtTagStWt.Text = ""
            TxtTagGrsWt.Text = ""
            TxtTagDiaPcs.Text = ""
            TxtTagStPcs.Text = ""
            ' Zeroing the purchase-cost fields stops a previous tag's values from carrying over.
            ' They are loaded again from the tag row only when the lookup reaches the
            ' header-filling stage.
            PC = 0 : PurCostPRG = "" : PPurity = 0 : PRate = 0 : PWasPer = 0 : PWasGm = 0 : PWasFix = 0 : PWasPcs = 0 : PMCPer = 0 : PMCGm = 0 : PMCFix = 0 : PMCPcs = 0 : PHMPer = 0 : PHMGm = 0 : PHMFix = 0 : PHMPcs = 0
            TxtDealerTagID.Focus()
            ' The dealer tag ID handler is invoked directly, with conset.E1 as its event
            ' arguments, so its Enter-style processing runs without a real key press.
            TxtDealerTagID_KeyDown(TxtDealerTagID, conset.E1)
            Exit Sub
        ElseIf e.KeyCode <> Keys.Enter Then
            Exit Sub
        Else
            ' On Enter, StrMakerCode is emptied. For the company codes checked in the vendor
            ' prompt loops below, this makes the prompt appear unless something sets StrMakerCode
            ' again.
            StrMakerCode = ""
        End If
        ' A tag cannot be loaded without an order number. The check runs before any field is
        ' cleared, so on failure the form keeps its previous values.
        If Trim(TxtOrderNo.Text) = "" Then
            MsgBox("Invalid Order No", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' These are the same resets as the Home branch. If the lookup later stops on a validation
        ' message, the tag shadow fields and purchase costs stay blank rather than showing the
        ' previous tag's values.
        CounterCode = 0
        TxtTagDiaAmt.Text = ""
        TxtTagDiaWt.Text = ""
        TxtTagNetWt.Text = ""
        TxtTagPcs.Text = ""
        TxtTagRateId.Text = ""
        TxtTagStAmt.Text = ""
        TxtTagStWt.Text = ""
        TxtTagGrsWt.Text = ""
        TxtTagDiaPcs.Text = ""
        TxtTagStPcs.Text = ""
        PC = 0 : PurCostPRG = "" : PPurity = 0 : PRate = 0 : PWasPer = 0 : PWasGm = 0 : PWasFix = 0 : PWasPcs = 0 : PMCPer = 0 : PMCGm = 0 : PMCFix = 0 : PMCPcs = 0 : PHMPer = 0 : PHMGm = 0 : PHMFix = 0 : PHMPcs = 0
        If Trim(TxtTagNo.Text) = "" Then
            ' A blank tag number is not an error. Focus simply moves to grid column 80 and nothing
            ' is queried.
            MsfSA.Col = 80 : MsfSA.Focus() : Exit Sub
        End If
        Dim Rs As SqlDataReader
        Dim Da As SqlDataAdapter
        Dim Dt As DataTable
        If Trim(TxtTagNo.Text) <> "" Then
            Dim vFound As Boolean
            vFound = False
            ' SubProduct's Taged flag is read for the tag's subproduct. The four stock tables are
            ' tried in the same order as the main lookup, each limited to StockBranch and to rows
            ' with De not 'Y'. StrEstimate is prepended to every stock table name, so these
            ' lookups and the ones below run against whichever table set it selects.
            Rs = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "Taged where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", conset.MainCon)
            If Rs.Read = True Then
                ' When the subproduct's Taged flag is "N", the duplicate-tag check below is
                ' skipped. The same tag number may then appear on several grid rows.
                If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo Jump
            Else
                ' This is the fallback when the tag is not found in Taged. Like Taged, TagStone is
                ' also required to have an empty IDate.
                Rs = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "TagStone where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", conset.MainCon)
                If Rs.Read = True Then
                    If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo Jump
                Else
                    ' The NonTag tables are not filtered on IDate. Rows are matched only on tag,
                    ' De and branch.
                    Rs = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTagStone where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", conset.MainCon)
                    If Rs.Read = True Then
                        If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo Jump
                    Else
                        ' If no table yields a SubProduct row, no jump is taken and the duplicate
                        ' check still runs.
                        Rs = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTaged where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", conset.MainCon)
                        If Rs.Read = True Then
                            If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo Jump
                        Else
                        End If
                    End If
                End If
            End If
            ' Grid column 78 holds each row's tag number. The current row is excluded, so
            ' re-entering the same tag on the row being edited is allowed. A match on any other
            ' row stops the lookup.
            For RowNo As Integer = 0 To MsfSA.Rows.Count - 1
                If UCase(Trim(MsfSA.Item(RowNo, 78) & "")) = UCase(Trim(TxtTagNo.Text)) And MsfSA.Row <> RowNo Then
                    MsgBox("This TagNo " & UCase(Trim(TxtTagNo.Text)) & " Already Exist", MsgBoxStyle.Information)
                    Exit Sub
                End If
            Next
        End If
' This is the target of the Taged = "N" shortcut. Both paths rebuild the stone list from here on.
Jump:
        ' LstSt.Clear removes the columns as well as the items, so the full column set is re-added
        ' before any stone row is written.
        LstSt.Clear()
        LstSt.Items.Clear()
        LstSt.Columns.Add("Rno", 25, HorizontalAlignment.Left)
        LstSt.Columns.Add("Tagno", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("Home", 25, HorizontalAlignment.Left)
        LstSt.Columns.Add("Procode", 0, HorizontalAlignment.Right)
        LstSt.Columns.Add("Subcode", 0, HorizontalAlignment.Right)
        LstSt.Columns.Add("Pcs", 50, HorizontalAlignment.Right)
        LstSt.Columns.Add("Weight", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("Rate", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("Amount", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("StProcode", 150, HorizontalAlignment.Right)
        LstSt.Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
        LstSt.Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("StoneCalc", 75, HorizontalAlignment.Left)
        LstSt.Columns.Add("StoneLine", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("D/St", 40, HorizontalAlignment.Right) 'D/St
        LstSt.Columns.Add("Category", 75, HorizontalAlignment.Left)
        LstSt.Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("Tax", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("Total", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("DiaStWt", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("DiaStWtCt", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("DiaStWtGM", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("Settings", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("SalesCode", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("SalesTaxCode", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("Counter", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("StSizeCode", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("TagType", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("StTagType", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("DealerTagID", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("OrderRemarks", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("Maker", 75, HorizontalAlignment.Right)
        LstSt.Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
        LstSt.Columns.Add("Certificate", 75, HorizontalAlignment.Left)
        LstSt.Columns.Add("PC", 75, HorizontalAlignment.Left)
        ' This connection serves only the header queries below. The stone reader later uses
        ' conset.TranCon instead.
        TagCon = New SqlConnection(conset.TranStr)
        TagCon.Open()
        ' Stage 0 query: the tag in Taged with empty IDate and OIdate, De not 'Y' and the stock
        ' branch. It is joined to Product (required) and SubProduct (optional) for the names.
        TagStr = "Select P.ProName,S.SubProName," & _
             "T.* from " & StrEstimate & "Taged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode" & _
             " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
             " where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''  and isnull(OIdate,'')=''" & _
             " and isnull(T.De,'')<>'Y' " & _
             " and T.Branch=" & StockBranch & ""
        Da = New SqlDataAdapter
        ' BStep records which table answered. 0 is Taged, 1 is NonTaged, 2 is NonTagStone and 3 is
        ' TagStone. Later blocks branch on it to decide whether header fields are filled and where
        ' stones come from.
        Dim BStep As Integer = 0
        Dim Opt As String
' Each pass runs whatever query TagStr currently holds. The stage cascade and the error handler
' both return here after changing or keeping TagStr.
Repeat:
        Da = New SqlDataAdapter(TagStr, TagCon)
        Dt = New DataTable
        ' From here to the end of the method, any runtime error jumps to EscapeRow. That includes
        ' errors in the rate, stone and pricing code, not just the Fill.
        On Error GoTo EscapeRow
        ' SqlDataAdapter.Fill opens the connection if it is closed and restores that state
        ' afterwards. This lets the connection closed on the first pass be reused on every later
        ' pass.
        Da.Fill(Dt)
        TagCon.Close()
        Opt = "'"
        ' An empty result advances to the next table: Taged, then NonTaged, then NonTagStone, then
        ' TagStone. An empty result at stage 3 ends with the invalid-tag message.
        If Dt.Rows.Count = 0 Then
            If BStep = 0 Then
                ' The vendor prompt applies only to two specific company codes and only while
                ' StrMakerCode is blank. The condition is re-tested on every pass, so the loop
                ' exits as soon as StrMakerCode is set.
                Do While UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0"
                    If Trim(StrMakerCode) <> "" Then Exit Do
                    ' Yes accepts and continues to the next table. No calls FillNonTagIDs and asks
                    ' again. Cancel abandons the lookup.
                    Opt = MsgBox("Invalid Vendor." & vbCrLf & "Are You Allow [Yes]" + vbCrLf + "ReGenerate [No]" & vbCrLf & "Exit [Cancel]", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "J.Sample")
                    If Opt = vbCancel Then
                        Exit Sub
                    ElseIf Opt = vbNo Then
                        FillNonTagIDs()
                    Else
                        Exit Do
                    End If
                Loop
                BStep = BStep + 1
                ' Stage 1 query. Three scalar subqueries give the tag's balance of Pieces,
                ' GrsWeight and NetWeight across NonTaged, counting receipts (RecIss 'R') as plus
                ' and anything else as minus. Only tags whose piece balance is above zero qualify,
                ' and only their receipt rows are returned, oldest RDate first. Because the
                ' balances come before T.*, the DataTable keeps the plain names Pieces, GrsWeight
                ' and NetWeight for the balances and renames the row's own columns. Later reads by
                ' those names therefore get the balance, for example receipts of 5 and 3 pieces
                ' and an issue of 2 give 6.
                TagStr = "Select (Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode" & _
                         " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
                         " where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y'" & _
                         " and T.Branch=" & StockBranch & " group by TagId) Pieces,(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode" & _
         " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
         " where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y'" & _
         " and T.Branch=" & StockBranch & " group by TagId) GrsWeight,(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode" & _
         " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
         " where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y'" & _
         " and T.Branch=" & StockBranch & " group by TagId) NetWeight,P.ProName,S.SubProName," & _
         "T.* from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode" & _
         " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
         " where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y'" & _
         " and TagId=(Select TagId from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode" & _
         " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
         " where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y'" & _
         " and T.Branch=" & StockBranch & " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)" & _
         " and T.RecIss='R' and T.Branch=" & StockBranch & " order by T.RDate"
                ' The cascade loops back to run the new query on the same connection.
                GoTo Repeat
            ElseIf BStep = 1 Then
                ' This is the same vendor prompt as stage 0, shown again when NonTaged also
                ' returns nothing.
                Do While UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0"
                    If Trim(StrMakerCode) <> "" Then Exit Do
                    Opt = MsgBox("Invalid Vendor." & vbCrLf & "Are You Allow [Yes]" + vbCrLf + "ReGenerate [No]" & vbCrLf & "Exit [Cancel]", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "J.Sample")
                    If Opt = vbCancel Then
                        Exit Sub
                    ElseIf Opt = vbNo Then
                        FillNonTagIDs()
                    Else
                        Exit Do
                    End If
                Loop
                BStep = BStep + 1
                ' Stage 2 query: NonTagStone receipt rows for a tag whose net piece balance is
                ' above zero, oldest first. Unlike stage 1, the raw row values are returned with
                ' no balance columns.
                TagStr = "Select P.ProName,S.SubProName," & _
             "T.* from " & StrEstimate & "NonTagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode" & _
             " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
             " where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId " & _
             " from " & StrEstimate & "NonTagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode" & _
             " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
             " where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y'" & _
             " and T.Branch=" & StockBranch & " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)" & _
             "  and T.RecIss='R' " & _
             " and T.Branch=" & StockBranch & " Order by T.RDate"
                GoTo Repeat
            ElseIf BStep = 2 Then
                BStep = BStep + 1
                ' Stage 3 query: TagStone rows with empty IDate and OIdate and De not 'Y'. Unlike
                ' the other stages, this query has no Branch condition.
                TagStr = "Select P.ProName,S.SubProName," & _
            "T.* from " & StrEstimate & "TagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode" & _
            " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
            " where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''  " & _
            " and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y' "
                GoTo Repeat
            Else
                ' All four tables came back empty. Focus is returned to the first grid column and
                ' nothing is loaded.
                MsgBox("TagNo is Not Valid One", MsgBoxStyle.Information)
                TxtTagNo.SelectionStart = 0
                TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                TxtTagNo.Focus()
                MsfSA.Row = MsfSA.Row
                MsfSA.Col = 1
                MsfSA.Focus()
                Exit Sub
            End If
        Else
            ' Duplicate rows are rejected only for Taged. At the NonTaged stage several receipt
            ' rows are normal, and the first, oldest one is used.
            If Dt.Rows.Count > 1 And BStep = 0 Then
                MsgBox("Multy Record Found", MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2, "Wait Sometime")
                TxtTagNo.Focus()
                Exit Sub
            End If
        End If

        ' Header fields are filled only when the tag came from Taged or NonTaged. For NonTagStone
        ' and TagStone, the weights, wastage, MC, HM and rate keep the values cleared earlier.
        If BStep > 1 Then
        Else
            ' K stays 0, so every header read uses the first row. For NonTaged, that is the
            ' earliest receipt.
            K = 0
            ' The pieces box takes the tag's piece count, or at the NonTaged stage its balance.
            ' TxtTagPcs receives the formatted value before any zero is blanked.
            If Not (Dt.Rows(K).Item("Pieces") Is DBNull.Value) Then TxtPcs.Text = Format(Val(Dt.Rows(K).Item("Pieces")), "0") Else TxtPcs.Text = ""
            TxtTagPcs.Text = TxtPcs.Text
            If Not (Dt.Rows(K).Item("StonePcs") Is DBNull.Value) Then TxtTagStPcs.Text = Format(Val(Dt.Rows(K).Item("StonePcs")), "0") Else TxtTagStPcs.Text = ""
            If Not (Dt.Rows(K).Item("DiamondPcs") Is DBNull.Value) Then TxtTagDiaPcs.Text = Format(Val(Dt.Rows(K).Item("DiamondPcs")), "0") Else TxtTagDiaPcs.Text = ""
            '_______________________TCS________________
            PurCostPRG = UCase(Trim(Dt.Rows(K).Item("PRG") & "")) : PC = Val(Dt.Rows(K).Item("PurRate") & "") : PPurity = Val(Dt.Rows(K).Item("PPurity") & "") : PRate = Val(Dt.Rows(K).Item("PRate") & "") : PWasPer = Val(Dt.Rows(K).Item("PWasPer") & "") : PWasGm = Val(Dt.Rows(K).Item("PWasGm") & "") : PWasFix = Val(Dt.Rows(K).Item("PWasFix") & "") : PWasPcs = Val(Dt.Rows(K).Item("PWasPcs") & "") : PMCPer = Val(Dt.Rows(K).Item("PMCPer") & "") : PMCGm = Val(Dt.Rows(K).Item("PMCGm") & "") : PMCFix = Val(Dt.Rows(K).Item("PMCFix") & "") : PMCPcs = Val(Dt.Rows(K).Item("PMCPcs") & "") : PHMPer = Val(Dt.Rows(K).Item("PHMPer") & "") : PHMGm = Val(Dt.Rows(K).Item("PHMGm") & "") : PHMFix = Val(Dt.Rows(K).Item("PHMFix") & "") : PHMPcs = Val(Dt.Rows(K).Item("PHMPcs") & "")
            '_______________________TCS________________
            If Not (Dt.Rows(K).Item("OpenCloseSet") Is DBNull.Value) Then
                ' OpenCloseSet "C" selects settings item 2, "O" selects item 1, and anything else,
                ' including null, selects item 0. CboSettings must therefore hold at least three
                ' items. Its first letter is later copied into each stone row's Settings column.
                If UCase(Trim(Dt.Rows(K).Item("OpenCloseSet") & "")) = "C" Then : CboSettings.Text = CboSettings.Items(2)
                ElseIf UCase(Trim(Dt.Rows(K).Item("OpenCloseSet") & "")) = "O" Then : CboSettings.Text = CboSettings.Items(1)
                Else : CboSettings.Text = CboSettings.Items(0)
                End If
            Else
                CboSettings.Text = CboSettings.Items(0)
            End If
            ' Throughout this block, each value is formatted, copied to its TxtTag* shadow where
            ' one exists, and only then blanked if zero. A zero net weight, for example, shows
            ' blank in TxtNetWt while TxtTagNetWt keeps "0.000".
            If Val(TxtPcs.Text) = 0 Then TxtPcs.Text = ""
            If Not (Dt.Rows(K).Item("GrsWeight") Is DBNull.Value) Then TxtGrsWt.Text = Format(Val(Dt.Rows(K).Item("GrsWeight")), "0.000") Else TxtGrsWt.Text = ""
            ' Inside this branch BStep is 0 or 1. At the NonTaged stage, TxtTagGrsWt keeps the
            ' blank set during the reset instead of the balance weight.
            If BStep = 1 Or BStep = 2 Then
            Else
                TxtTagGrsWt.Text = TxtGrsWt.Text
            End If

            If Val(TxtGrsWt.Text) = 0 Then TxtGrsWt.Text = ""
            If Not (Dt.Rows(K).Item("LessWeight") Is DBNull.Value) Then TxtLessWt.Text = Format(Val(Dt.Rows(K).Item("LessWeight")), "0.000") Else TxtLessWt.Text = ""
            If Val(TxtLessWt.Text) = 0 Then TxtLessWt.Text = ""
            If Not (Dt.Rows(K).Item("NetWeight") Is DBNull.Value) Then TxtNetWt.Text = Format(Val(Dt.Rows(K).Item("NetWeight")), "0.000") Else TxtNetWt.Text = ""
            ' The net weight shadow is copied before blanking, as with the other shadows. The
            ' shadows record what the stock row held even when the visible box shows nothing.
            TxtTagNetWt.Text = TxtNetWt.Text
            If Val(TxtNetWt.Text) = 0 Then TxtNetWt.Text = ""
            If Not (Dt.Rows(K).Item("RateId") Is DBNull.Value) Then TxtRateId.Text = Format(Val(Dt.Rows(K).Item("RateId")), "0.00") Else TxtRateId.Text = ""
            TxtTagRateId.Text = TxtRateId.Text
            If Val(TxtRateId.Text) = 0 Then TxtRateId.Text = ""
            If Not (Dt.Rows(K).Item("StoneWt") Is DBNull.Value) Then TxtTotStWt.Text = Format(Val(Dt.Rows(K).Item("StoneWt")), "0.000") Else TxtTotStWt.Text = ""
            TxtTagStWt.Text = TxtTotStWt.Text
            If Val(TxtTotStWt.Text) = 0 Then TxtTotStWt.Text = ""
            If Not (Dt.Rows(K).Item("StoneAmt") Is DBNull.Value) Then TxtTotStAmt.Text = Format(Val(Dt.Rows(K).Item("StoneAmt")), "0.00") Else TxtTotStAmt.Text = ""
            TxtTagStAmt.Text = TxtTotStAmt.Text
            If Val(TxtTotStAmt.Text) = 0 Then TxtTotStAmt.Text = ""
            If Not (Dt.Rows(K).Item("DiamondWt") Is DBNull.Value) Then TxtTotDiaWt.Text = Format(Val(Dt.Rows(K).Item("DiamondWt")), "0.000") Else TxtTotDiaWt.Text = ""
            TxtTagDiaWt.Text = TxtTotDiaWt.Text
            If Val(TxtTotDiaWt.Text) = 0 Then TxtTotDiaWt.Text = ""
            If Not (Dt.Rows(K).Item("DiamondAmt") Is DBNull.Value) Then TxtTotDiaAmt.Text = Format(Val(Dt.Rows(K).Item("DiamondAmt")), "0.00") Else TxtTotDiaAmt.Text = ""
            TxtTagDiaAmt.Text = TxtTotDiaAmt.Text
            If Val(TxtTotDiaAmt.Text) = 0 Then TxtTotDiaAmt.Text = ""
            ' Each wastage, MC and HM input is filled the same way: a formatted value from the
            ' row, or blank when it is null or zero. An empty box later reads as 0 through Val.
            If Not (Dt.Rows(K).Item("WasPcs") Is DBNull.Value) Then TxtWasPcs.Text = Format(Val(Dt.Rows(K).Item("WasPcs")), "0.000") Else TxtWasPcs.Text = ""
            If Val(TxtWasPcs.Text) = 0 Then TxtWasPcs.Text = ""
            If Not (Dt.Rows(K).Item("WasPer") Is DBNull.Value) Then TxtWasPer.Text = Format(Val(Dt.Rows(K).Item("WasPer")), "0.00") Else TxtWasPer.Text = ""
            If Val(TxtWasPer.Text) = 0 Then TxtWasPer.Text = ""
            If Not (Dt.Rows(K).Item("WasFix") Is DBNull.Value) Then TxtWasFix.Text = Format(Val(Dt.Rows(K).Item("WasFix")), "0.000") Else TxtWasFix.Text = ""
            If Val(TxtWasFix.Text) = 0 Then TxtWasFix.Text = ""
            If Not (Dt.Rows(K).Item("WasGm") Is DBNull.Value) Then TxtWasgm.Text = Format(Val(Dt.Rows(K).Item("WasGm")), "0.000") Else TxtWasgm.Text = ""
            If Val(TxtWasgm.Text) = 0 Then TxtWasgm.Text = ""
            If Not (Dt.Rows(K).Item("McPcs") Is DBNull.Value) Then TxtMCpcs.Text = Format(Val(Dt.Rows(K).Item("McPcs")), "0.00") Else TxtMCpcs.Text = ""
            If Val(TxtMCpcs.Text) = 0 Then TxtMCpcs.Text = ""
            If Val(TxtMCpcs.Text) = 0 Then TxtMCpcs.Text = ""
            If Not (Dt.Rows(K).Item("McPer") Is DBNull.Value) Then TxtMCper.Text = Format(Val(Dt.Rows(K).Item("McPer")), "0.00") Else TxtMCper.Text = ""
            If Val(TxtMCper.Text) = 0 Then TxtMCper.Text = ""
            If Not (Dt.Rows(K).Item("McFix") Is DBNull.Value) Then TxtMCfix.Text = Format(Val(Dt.Rows(K).Item("McFix")), "0.00") Else TxtMCfix.Text = ""
            If Val(TxtMCfix.Text) = 0 Then TxtMCfix.Text = ""
            If Not (Dt.Rows(K).Item("McGm") Is DBNull.Value) Then TxtMCgm.Text = Format(Val(Dt.Rows(K).Item("McGm")), "0.00") Else TxtMCgm.Text = ""
            If Val(TxtMCgm.Text) = 0 Then TxtMCgm.Text = ""
            If Not (Dt.Rows(K).Item("HMPcs") Is DBNull.Value) Then TxtHMpcs.Text = Format(Val(Dt.Rows(K).Item("HMPcs")), "0.00") Else TxtHMpcs.Text = ""
            If Val(TxtHMpcs.Text) = 0 Then TxtHMpcs.Text = ""
            If Not (Dt.Rows(K).Item("HMPer") Is DBNull.Value) Then TxtHMper.Text = Format(Val(Dt.Rows(K).Item("HMPer")), "0.00") Else TxtHMper.Text = ""
            If Val(TxtHMper.Text) = 0 Then TxtHMper.Text = ""
            If Not (Dt.Rows(K).Item("HMFix") Is DBNull.Value) Then TxtHMfix.Text = Format(Val(Dt.Rows(K).Item("HMFix")), "0.00") Else TxtHMfix.Text = ""
            If Val(TxtHMfix.Text) = 0 Then TxtHMfix.Text = ""
            If Not (Dt.Rows(K).Item("HMGm") Is DBNull.Value) Then TxtHMgm.Text = Format(Val(Dt.Rows(K).Item("HMGm")), "0.00") Else TxtHMgm.Text = ""
            If Val(TxtHMgm.Text) = 0 Then TxtHMgm.Text = ""
            ' The picture file name is kept locally and only used to choose the photo below.
            Dim StrPictPath As String = Trim(Dt.Rows(K).Item("PictPath") & "")
            TxtDealerTagID.Text = Trim(Dt.Rows(K).Item("DealerTagID") & "")
            ' These tag-level values are kept in form fields. IntLineSet is written into every
            ' stone row. Maker, Tag_No, CounterCode and Certificate also act as the "already set"
            ' test for the NonTagStone fallbacks further down.
            IntLineSet = Val(Trim(Dt.Rows(K).Item("StoneLine") & ""))
            TxtMaker.Text = Val(Trim(Dt.Rows(K).Item("Maker") & ""))
            Tag_No = Val(Trim(Dt.Rows(K).Item("TagNo") & ""))
            CounterCode = Val(Trim(Dt.Rows(K).Item("Counter") & ""))
            Certificate = UCase(Trim(Dt.Rows(K).Item("Certificate") & ""))
            ' The default image is loaded first so the box never keeps the previous tag's photo.
            ' It is replaced only when the named file exists in the TxtPictPath folder.
            PhotoPicture.Visible = True : PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
            If Trim(StrPictPath) <> "" Then
                If Dir(Trim(TxtPictPath.Text) & "\" & Trim(StrPictPath), FileAttribute.Normal) <> "" Then
                    PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(StrPictPath))
                Else : PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
                End If
            Else
                PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
            End If
            ' A positive Rate on the tag row is shown first. When the rate query below finds the
            ' subproduct, this value is replaced by the rate it computes.
            If Val(Dt.Rows(K).Item("Rate") & "") > 0 Then TxtRate.Text = Format(Val(Dt.Rows(K).Item("Rate") & ""), "0.00")
            ProCode = 0
            ' ProCode is reset to 0 and then taken from the subproduct. CboSubProName is filled
            ' only when that row exists.
            RsCategory = conset.SKDATA("select top 1 Procode from SubProduct D with (nolock) where subcode =" & Dt.Rows(K).Item("SubCode") & "", conset.MainCon)
            If RsCategory.Read = True Then
                ProCode = Val(RsCategory("Procode") & "")
                CboSubProName = conset.FillComboBox(CboSubProName, "select SubProName Name,SubCode Code from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(Dt.Rows(K).Item("SubCode")) & "", conset.MainCon, "")
                If CboSubProName.Items.Count > 0 Then CboSubProName.Text = CboSubProName.Items(0)
            End If
            RsCategory.Close()
            Call FillWastate()
            ' A null SubCode skips rate derivation entirely and leaves the rate blank.
            If Not (Dt.Rows(K).Item("SubCode") Is DBNull.Value) Then
                Dim StrRateTypes As String = ""
                ' One row per subproduct is built by walking Product, ProductGroup, StockGroup,
                ' StockType and Metal with top-1 subqueries. It returns StockTypeCode, MetalCode,
                ' Metal_Code, Purity, Category and that category's Tax. Any missing link in the
                ' chain yields null for the columns that depend on it.
                StrRateTypes = "Select (Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode,"
                StrRateTypes = StrRateTypes & "(select top 1 MetalCode from Metal where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
                StrRateTypes = StrRateTypes & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
                StrRateTypes = StrRateTypes & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
                StrRateTypes = StrRateTypes & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode,"
                StrRateTypes = StrRateTypes & "(select top 1 Metal_Code from Metal where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
                StrRateTypes = StrRateTypes & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
                StrRateTypes = StrRateTypes & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
                StrRateTypes = StrRateTypes & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code,"
                StrRateTypes = StrRateTypes & "(select top 1 Purity from StockType with (nolock) where StockTypeCode="
                StrRateTypes = StrRateTypes & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
                StrRateTypes = StrRateTypes & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
                StrRateTypes = StrRateTypes & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,"
                StrRateTypes = StrRateTypes & "(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,"
                StrRateTypes = StrRateTypes & "(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode)) Tax,"

                StrRateTypes = StrRateTypes & "ProCode  from SubProduct D with (nolock) where subcode =" & Dt.Rows(K).Item("SubCode")
                RsCategory = conset.SKDATA(StrRateTypes, conset.MainCon)
                ' This reset runs before the read, so a missing row or a null column leaves zero
                ' or blank. Tax is reset here too, so a null Tax gives zero.
                Metal_code = 0 : MetalCode = "" : StockTypeCode = 0 : ProCode = 0 : Purity = 0 : CategoryCode = "" : Tax = 0
                ' Each column is copied only when it is non-null, so the reset values just above
                ' stand in for anything missing. A missing Tax, for example, leaves Tax at 0 and
                ' the pricing then adds no metal tax.
                If RsCategory.Read = True Then
                    If Not (RsCategory.Item("metalcode") Is DBNull.Value) Then MetalCode = RsCategory.Item("metalcode")
                    If Not (RsCategory.Item("metal_code") Is DBNull.Value) Then Metal_code = Val(RsCategory.Item("metal_code") & "")
                    If Not (RsCategory.Item("StockTypeCode") Is DBNull.Value) Then StockTypeCode = Val(RsCategory.Item("StockTypeCode") & "")
                    If Not (RsCategory.Item("ProCode") Is DBNull.Value) Then ProCode = Val(RsCategory.Item("ProCode") & "")
                    If Not (RsCategory.Item("purity") Is DBNull.Value) Then Purity = RsCategory.Item("Purity")
                    If Not (RsCategory.Item("Tax") Is DBNull.Value) Then Tax = RsCategory.Item("Tax")
                    If Not (RsCategory.Item("Category") Is DBNull.Value) Then CategoryCode = RsCategory.Item("Category")
                    ' For this group of company codes, a non-zero OrderRate replaces the bullion
                    ' rate, but only on orders whose OrderType is "C". Otherwise the sale rate for
                    ' the stock type on the bill date is used.
                    If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                        If Val(OrderRate) = 0 Or UCase(Trim(OrderType)) <> "C" Then
                            TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                        Else
                            TxtRate.Text = Format(Val(OrderRate), "0.00")
                        End If
                    ElseIf UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                        ' For this second group of company codes, ProCode 1 or 25 is priced with
                        ' the sale rate of stock type 26 instead of the product's own stock type.
                        If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                            TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                        Else
                            TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                        End If
                    Else
                        ' All other company codes use the sale rate for the derived stock type on
                        ' the bill date. The date is passed as text in dd/MMM/yyyy form.
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                    End If
                    ' A zero rate stops the lookup with a message unless MetalCode is "O". The
                    ' stone list and pricing are then left as they were.
                    If Val(TxtRate.Text) = 0 And Not (MetalCode = "O") Then MsgBox("Invalid Rate Master", MsgBoxStyle.Information) : Exit Sub
                    ' A fixed PlusRate takes precedence over a percentage. With rate 5000.00,
                    ' PlusRate 50 gives 5050.00. With PlusRate 0 and PlusRatePer 2, the result is
                    ' 5000 + 100 = 5100.00.
                    If Val(PlusRate & "") <> 0 Then
                        TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate & ""), "0.00")
                    Else
                        If Val(PlusRatePer & "") <> 0 Then
                            TxtRate.Text = Format(Val(TxtRate.Text) + (Val(TxtRate.Text) * (Val(PlusRatePer & "") / 100)), "0.00")
                        End If
                    End If
                    TxtPurity.Text = Purity
                Else
                    ' If the rate query finds no row for the subproduct, the rate is blanked.
                    ' Every later amount based on the rate then evaluates as zero.
                    TxtRate.Text = ""
                End If
            Else
                TxtRate.Text = ""
            End If
            ' Wastage weight is computed by the first non-zero input, in the order percent, fixed,
            ' per gram, then per piece. Percent and per gram use gross weight when ChkSalWasGrsWt
            ' is checked and net weight otherwise.
            If Val(TxtWasPer.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked = True Then
                    ' For example, net 10.000 with a wastage percent of 8 gives 10 × 8 / 100 =
                    ' 0.800. The value is rounded to three decimals twice, which gives the same
                    ' result.
                    Wastage = Format(Val(Format(Val((Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val((Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                End If
            Else
                If Val(TxtWasFix.Text) <> 0 Then
                    Wastage = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
                Else
                    If Val(TxtWasgm.Text) <> 0 Then
                        If ChkSalWasGrsWt.Checked = True Then
                            Wastage = Format(Val(Format(Val((Val(TxtGrsWt.Text) * Val(TxtWasgm.Text))), "0.000")), "0.000")
                        Else
                            Wastage = Format(Val(Format(Val((Val(TxtNetWt.Text) * Val(TxtWasgm.Text))), "0.000")), "0.000")
                        End If
                    Else
                        ' When no other input is set, per-piece wastage is pieces times TxtWasPcs.
                        ' With both blank, this gives 0.000.
                        Wastage = Format(Val(Format(Val((Val(TxtPcs.Text) * Val(TxtWasPcs.Text))), "0.000")), "0.000")
                    End If
                End If
            End If
            ' TxtWasValCheck keeps a copy of the computed wastage next to the editable TxtWasVal.
            TxtWasVal.Text = Wastage
            TxtWasValCheck.Text = Wastage
            ' Wastage amount is wastage weight times rate, left unformatted. For example, 0.800 ×
            ' 5000 = 4000.
            TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)
            ' The mode shown in CboWas is chosen in the order FIX, PCS, %, GM, with % as the
            ' default. Only the matching input box stays visible. This order is not the one used
            ' to compute Wastage above.
            If Val(TxtWasFix.Text) > 0 Then
                CboWas.Text = "FIX"
                TxtWasFix.Visible = True
                TxtWasPcs.Visible = False
                TxtWasgm.Visible = False
                TxtWasPer.Visible = False
            Else
                If Val(TxtWasPcs.Text) > 0 Then
                    CboWas.Text = "PCS"
                    TxtWasFix.Visible = False
                    TxtWasPcs.Visible = True
                    TxtWasgm.Visible = False
                    TxtWasPer.Visible = False
                Else
                    If Val(TxtWasPer.Text) > 0 Then
                        CboWas.Text = "%"
                        TxtWasFix.Visible = False
                        TxtWasPcs.Visible = False
                        TxtWasgm.Visible = False
                        TxtWasPer.Visible = True
                    Else
                        If Val(TxtWasgm.Text) > 0 Then
                            CboWas.Text = "GM"
                            TxtWasFix.Visible = False
                            TxtWasPcs.Visible = False
                            TxtWasgm.Visible = True
                            TxtWasPer.Visible = False
                        Else
                            CboWas.Text = "%"
                            TxtWasFix.Visible = False
                            TxtWasPcs.Visible = False
                            TxtWasgm.Visible = False
                            TxtWasPer.Visible = True
                        End If
                    End If
                End If
            End If
            ' MC uses the same precedence as the wastage computation: percent, then fixed, then
            ' per gram, then per piece. It always works from net weight and is rounded to a whole
            ' number.
            If Val(TxtMCper.Text) <> 0 Then
                ' For example, net 10.000, MC percent 12 and rate 5000 give 10 × 12 / 100 × 5000 =
                ' 6000.
                Mc = Format(Val(((Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100) * Val(TxtRate.Text)), "0")
            Else
                If Val(TxtMCfix.Text) <> 0 Then
                    Mc = Format(Val(TxtMCfix.Text), "0")
                Else
                    If Val(TxtMCgm.Text) <> 0 Then
                        Mc = Format(Val(TxtNetWt.Text) * Val(TxtMCgm.Text), "0")
                    Else
                        Mc = Format(Val(TxtPcs.Text) * Val(TxtMCpcs.Text), "0")
                    End If
                End If
            End If
            ' TxtMCValCheck holds the computed MC. The stored per-unit inputs stay as loaded.
            TxtMCValCheck.Text = Mc
            ' The MC display mode follows the same FIX, PCS, %, GM order and % default as wastage.
            If Val(TxtMCfix.Text) > 0 Then
                CboMC.Text = "FIX"
                TxtMCfix.Visible = True
                TxtMCpcs.Visible = False
                TxtMCgm.Visible = False
                TxtMCper.Visible = False
            Else
                If Val(TxtMCpcs.Text) > 0 Then
                    CboMC.Text = "PCS"
                    TxtMCfix.Visible = False
                    TxtMCpcs.Visible = True
                    TxtMCgm.Visible = False
                    TxtMCper.Visible = False
                Else
                    If Val(TxtMCper.Text) > 0 Then
                        CboMC.Text = "%"
                        TxtMCfix.Visible = False
                        TxtMCpcs.Visible = False
                        TxtMCgm.Visible = False
                        TxtMCper.Visible = True
                    Else
                        If Val(TxtMCgm.Text) > 0 Then
                            CboMC.Text = "GM"
                            TxtMCfix.Visible = False
                            TxtMCpcs.Visible = False
                            TxtMCgm.Visible = True
                            TxtMCper.Visible = False
                        Else
                            CboMC.Text = "%"
                            TxtMCfix.Visible = False
                            TxtMCpcs.Visible = False
                            TxtMCgm.Visible = False
                            TxtMCper.Visible = True
                        End If
                    End If
                End If

            End If
            ' HM follows the MC pattern exactly: percent of net weight times rate, then fixed,
            ' then per gram of net, then per piece, rounded to a whole number.
            If Val(TxtHMper.Text) <> 0 Then
                HM = Format(Val(((Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100) * Val(TxtRate.Text)), "0")
            Else
                If Val(TxtHMfix.Text) <> 0 Then
                    HM = Format(Val(TxtHMfix.Text), "0")
                Else
                    If Val(TxtHMgm.Text) <> 0 Then
                        HM = Format(Val(TxtNetWt.Text) * Val(TxtHMgm.Text), "0")
                    Else
                        HM = Format(Val(TxtPcs.Text) * Val(TxtHMpcs.Text), "0")
                    End If
                End If
            End If
            TxtHMValCheck.Text = HM
            ' The HM display mode is chosen in the same order as the MC and wastage modes.
            If Val(TxtHMfix.Text) > 0 Then
                CboHm.Text = "FIX"
                TxtHMfix.Visible = True
                TxtHMpcs.Visible = False
                TxtHMgm.Visible = False
                TxtHMper.Visible = False
            Else
                If Val(TxtHMpcs.Text) > 0 Then
                    CboHm.Text = "PCS"
                    TxtHMfix.Visible = False
                    TxtHMpcs.Visible = True
                    TxtHMgm.Visible = False
                    TxtHMper.Visible = False
                Else
                    If Val(TxtHMper.Text) > 0 Then
                        CboHm.Text = "%"
                        TxtHMfix.Visible = False
                        TxtHMpcs.Visible = False
                        TxtHMgm.Visible = False
                        TxtHMper.Visible = True
                    Else
                        If Val(TxtHMgm.Text) > 0 Then
                            CboHm.Text = "GM"
                            TxtHMfix.Visible = False
                            TxtHMpcs.Visible = False
                            TxtHMgm.Visible = True
                            TxtHMper.Visible = False
                        Else
                            CboHm.Text = "%"
                            TxtHMfix.Visible = False
                            TxtHMpcs.Visible = False
                            TxtHMgm.Visible = False
                            TxtHMper.Visible = True
                        End If
                    End If
                End If
            End If
        End If
        With LstSt
            .Visible = True
            ' Stones come from TagStone when the tag was found in Taged or TagStone, and from
            ' NonTagStone otherwise. Each query is joined to Category for the stone product's Tax,
            ' and each is limited to empty IDate and De not 'Y'.
            If BStep = 0 Or BStep = 3 Then
                TagStr = "Select C.Categorycode,C.Tax,P.ProName,S.SubProName," & _
                           "T.* from " & StrEstimate & "TagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode " & _
                           " inner join " & conset.MAINDB & ".DBO.Category C on C.CategoryCode=P.Category" & _
                           " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode" & _
                           " where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' " & _
                           " and isnull(Idate,'')='' and isnull(T.De,'')<>'Y' "
            ElseIf BStep = 1 Or BStep = 2 Then
                TagStr = "Select C.Categorycode,C.Tax,P.ProName,S.SubProName," & _
                             "T.* from " & StrEstimate & "NonTagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode " & _
                             " inner join " & conset.MAINDB & ".DBO.Category C on C.CategoryCode=P.Category" & _
                             " left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode" & _
                             " where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' " & _
                             " and isnull(Idate,'')='' and isnull(T.De,'')<>'Y' "
            End If
            ' This reader runs on conset.TranCon, not on the connection used for the header.
            CtRs = conset.SKDATA(TagStr, conset.TranCon)
            ' r counts the stone rows added to LstSt. STax holds only the last computed stone tax.
            r = 0 : STax = 0
            Do While CtRs.Read = True
                ' A NonTagStone tag fills the single-stone boxes and combos instead of list rows.
                ' With several rows, each one overwrites the previous, so the last row read wins.
                If BStep = 2 Then
                    If Not (CtRs!StoneProcode Is DBNull.Value) Then StnProCode = Val(CtRs!StoneProcode)
                    If Not (CtRs!StoneSubCode Is DBNull.Value) Then StnSubCode = Val(CtRs!StoneSubCode)
                    If Not (CtRs!StSizeCode Is DBNull.Value) Then StnSizeCode = Val(CtRs!StSizeCode)
                    If Not (CtRs!pieces Is DBNull.Value) Then TxtStPcs.Text = Format(Val(CtRs!pieces), "0")
                    If Not (CtRs!GrsWeight Is DBNull.Value) Then TxtStWt.Text = Format(Val(CtRs!GrsWeight), "0.000")
                    If Not (CtRs!Rate Is DBNull.Value) Then TxtStRate.Text = Format(Val(CtRs!Rate), "0.00")
                    If Not (CtRs!Amount Is DBNull.Value) Then TxtStAmt.Text = Format(Val(CtRs!Amount), "0.00")
                    ' Dealer tag ID, PC, maker, tag number, counter and certificate are taken from
                    ' the stone row only when the header left them empty or zero. At this stage
                    ' the header was not filled, so the first stone row sets them.
                    If Trim(TxtDealerTagID.Text) = "" Then
                        If Not (CtRs!DealerTagID Is DBNull.Value) Then TxtDealerTagID.Text = Trim(CtRs!DealerTagID)
                    End If
                    If Val(PC) = 0 Then PC = Val(CtRs("PurRate") & "")
                    If Val(Trim(TxtMaker.Text)) = 0 Then
                        If Not (CtRs!Maker Is DBNull.Value) Then TxtMaker.Text = Val(Trim(CtRs!Maker))
                    End If
                    If Val(Tag_No) = 0 Then
                        If Not (CtRs!TagNo Is DBNull.Value) Then Tag_No = Val(Trim(CtRs!TagNo))
                    End If
                    If Val(CounterCode) = 0 Then
                        If Not (CtRs!counter Is DBNull.Value) Then CounterCode = Val(Trim(CtRs!Counter & ""))
                    End If
                    If Trim(Certificate) = "" Then
                        If Not (CtRs!Certificate Is DBNull.Value) Then Certificate = UCase(Trim(CtRs!Certificate & ""))
                    End If
                    ' PCG "G" selects GRAM and "C" selects CARAT. Anything else, including null,
                    ' selects PIECES.
                    CboPCW.Text = "PIECES"
                    If Trim(CtRs!PCG & "") = "G" Then
                        CboPCW.Text = "GRAM"
                    ElseIf Trim(CtRs!PCG & "") = "C" Then
                        CboPCW.Text = "CARAT"
                    Else
                        CboPCW.Text = "PIECES"
                    End If
                    ' Each stone combo is refilled with just the one matching active product,
                    ' subproduct or size. The subproduct and size lookups need the product code,
                    ' which is read back from the text after the backtick in CboStProcode.
                    CboStProcode = conset.FillComboBox(CboStProcode, "select ProName Name,ProCode Code from Product with (nolock) where procode=" & Val(StnProCode) & " and isnull(active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", conset.MainCon, "")
                    If CboStProcode.Items.Count > 0 Then CboStProcode.Text = CboStProcode.Items(0)
                    CboStSubcode = conset.FillComboBox(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct with (nolock) where Subcode=" & Val(StnSubCode) & " and isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SubProName", conset.MainCon, "")
                    If CboStSubcode.Items.Count > 0 Then CboStSubcode.Text = CboStSubcode.Items(0)
                    CboStSize = conset.FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where sizecode=" & Val(StnSizeCode) & " and isnull(active,'')<>'N'  and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SizeName", conset.MainCon, "", 1)
                    If CboStSize.Items.Count > 0 Then CboStSize.Text = CboStSize.Items(0)
                Else
                    ' The item text is the 1-based row number, which fills the Rno column.
                    .Items.Add(.Items.Count + 1)
                    ' SubItems.Add(n) appends at index n + 1, and its argument is only placeholder
                    ' text that is overwritten at once. This line therefore fills Tagno at index
                    ' 1. The run below creates indexes 2 to 18 empty, so they can then be assigned
                    ' by index.
                    .Items(.Items.Count - 1).SubItems.Add(0).text = Trim(TxtTagNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(1).text = IIf(Trim(TxtTagNo.Text) = "", "H", "") 'HomeStone
                    .Items(.Items.Count - 1).SubItems.Add(2).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(3).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(4).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(5).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(6).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(8).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(9).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(10).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(11).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(12).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(13).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(14).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(15).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(16).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(17).text = ""

                    If Not (CtRs.Item("ProCode") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(3).text = CtRs.Item("ProCode")
                    If Not (CtRs.Item("SubCode") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(4).text = CtRs.Item("SubCode")
                    If Not (CtRs.Item("Pieces") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(5).text = Format(Val(CtRs.Item("Pieces")), "0")
                    If Not (CtRs.Item("GrsWeight") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(6).text = Format(Val(CtRs.Item("GrsWeight")), "0.000")
                    If Not (CtRs.Item("Rate") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(7).text = Format(Val(CtRs!Rate), "0.00")
                    If Not (CtRs.Item("Amount") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(8).text = Format(Val(CtRs.Item("Amount")), "0.00")
                    ' Stone product and subproduct are stored as name, 100 spaces, a backtick and
                    ' the code. This is the same Name`Code form the code parses from CboStProcode,
                    ' where the code is read after the backtick.
                    If Not (CtRs.Item("StoneProCode") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(9).text = CtRs.Item("ProName") & Space(100) & "`" & CtRs.Item("stoneProcode")
                    If Not (CtRs.Item("StoneSubCode") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(10).text = CtRs.Item("SubProName") & Space(100) & "`" & CtRs.Item("StoneSubcode")
                    If Not (CtRs.Item("PCG") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(12).text = CtRs.Item("PCG")
                    .Items(.Items.Count - 1).SubItems(13).text = IntLineSet
                    If Not (CtRs.Item("DiaStone") Is DBNull.Value) Then
                        .Items(.Items.Count - 1).SubItems(14).text = UCase(Trim(CtRs.Item("DiaStone")))
                    Else
                        .Items(.Items.Count - 1).SubItems(14).text = "T"
                    End If
                    If Not (CtRs.Item("CategoryCode") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(15).text = CtRs.Item("CategoryCode")
                    If Not (CtRs.Item("Tax") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(16).text = CtRs.Item("Tax")
                    ' Stone tax is Amount times TaxPer / 100, rounded to one decimal. For example,
                    ' an amount of 1000.00 at 3 percent gives 30.0, stored as "30.00".
                    STax = Format(Val(Val(.Items(.Items.Count - 1).SubItems(8).text) * Val(.Items(.Items.Count - 1).SubItems(16).text)) / 100, "0.0")
                    If Not (CtRs.Item("Tax") Is DBNull.Value) Then .Items(.Items.Count - 1).SubItems(17).text = Format(Val(STax), "0.00")
                    ' Total is tax plus amount: 1030.00 in the example above. It is computed even
                    ' when Tax is null, in which case it equals the amount.
                    .Items(.Items.Count - 1).SubItems(18).text = Format(Val(.Items(.Items.Count - 1).SubItems(17).text) + Val(.Items(.Items.Count - 1).SubItems(8).text), "0.00")
                    If Val(CtRs("DiaStnWt") & "") <> 0 Then
                        ' From here each Add(n) again lands at index n + 1. DiaStnWt, DiaStnWtCT
                        ' and DiaStnWtGM fill columns 19 to 21, with 0 when the value is null or
                        ' zero.
                        .Items(.Items.Count - 1).SubItems.Add(18).text = Val(CtRs("DiaStnWt") & "")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(18).text = 0
                    End If
                    If Val(CtRs("DiaStnWtCT") & "") <> 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(19).text = Val(CtRs("DiaStnWtCT") & "")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(19).text = 0
                    End If
                    If Val(CtRs("DiaStnWtGM") & "") <> 0 Then
                        .Items(.Items.Count - 1).SubItems.Add(20).text = Val(CtRs("DiaStnWtGM") & "")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(20).text = 0
                    End If
                    'Settings
                    .Items(.Items.Count - 1).SubItems.Add(21).text = UCase(Mid(Trim(CboSettings.Text), 1, 1))
                    ''Sales Code
                    .Items(.Items.Count - 1).SubItems.Add(22).text = 0
                    'Sales Tax Code
                    .Items(.Items.Count - 1).SubItems.Add(23).text = 0
                    'Counter Master
                    .Items(.Items.Count - 1).SubItems.Add(24).text = Val(CtRs("Counter") & "")
                    'Size Code
                    .Items(.Items.Count - 1).SubItems.Add(25).text = Val(CtRs("SizeCode") & "")
                    'Stone Size Code
                    .Items(.Items.Count - 1).SubItems.Add(26).text = Val(CtRs("StSizeCode") & "")
                    ' TagType, StTagType, DealerTagID and the blank OrderRemarks fill columns 28
                    ' to 31.
                    .Items(.Items.Count - 1).SubItems.Add(27).text = Val(CtRs("TagType") & "")
                    .Items(.Items.Count - 1).SubItems.Add(28).text = Val(CtRs("StTagType") & "")
                    .Items(.Items.Count - 1).SubItems.Add(29).text = Trim(CtRs("DealerTagID") & "")
                    .Items(.Items.Count - 1).SubItems.Add(30).text = ""
                    .Items(.Items.Count - 1).SubItems.Add(31).text = Val(Trim(CtRs("Maker") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(32).text = Val(Trim(CtRs("TagNo") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(33).text = UCase(Trim(CtRs("Certificate") & ""))
                    ' The PC column uses the tag's PC when it is set. Otherwise it takes this
                    ' row's PurRate and also stores it in PC, so every later row gets the same
                    ' value.
                    If Val(PC) = 0 Then .Items(.Items.Count - 1).SubItems.Add(34).text = UCase(Trim(CtRs("PurRate") & "")) : PC = Val(CtRs("PurRate") & "") Else .Items(.Items.Count - 1).SubItems.Add(34).text = PC
                    r = r + 1
                End If
            Loop

            Dim vCnt As Integer = 0
        End With
        ' Calc runs before pricing. The diamond and stone tax boxes it may update are read by
        ' every pricing formula below.
        Call Calc()
        ' Purchase and exchange deduct wastage from net weight before applying the rate, and
        ' subtract tax from the total. Every other transaction type adds wastage and adds tax.
        If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
            ' The first pass gives the base for metal tax, without diamond or stone amounts. The
            ' tax is that base times Tax / 100, rounded to one decimal, plus the diamond and stone
            ' taxes.
            TxtSalAmt.Text = Format(Val((Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
            TxtTax.Text = Format(Val(Format(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
            ' The second pass rebuilds the amount with the diamond and stone amounts added, each
            ' including its own tax.
            TxtSalAmt.Text = Format(Val((Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            ' For example, net 10, wastage 0.8, rate 5000, MC 6000 and tax 1800.0 give 9.2 × 5000
            ' + 6000 = 52000 before stones. The total is then the amount minus 1800.0.
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
        Else
            ' For these company codes the sale formulas match the general branch below.
            If (UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88") Then
                ' With StrRateMode on, no metal value is included. The amount is HM, MC, other
                ' charges and pieces × RateId, and the stones are added net of their own tax.
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    ' Sale with metal: net plus wastage, times the rate. For example, (10 + 0.8) ×
                    ' 5000 + 6000 = 60000, taxed at 3 percent gives 1800.0.
                    TxtSalAmt.Text = Format(Val((Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTax.Text = Format(Val(Format(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            Else
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format((Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTax.Text = Format(Val(Format(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format((Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                Else
                    TxtSalAmt.Text = Format((Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text))) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    TxtTax.Text = Format(Val(Format(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format((Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text))) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + (Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                End If
            End If
            ' Sale total adds the tax to the amount. In the example, 60000 + 1800 = 61800.00 when
            ' there are no stones.
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
        End If
        ' The product, subproduct and size combos are rebuilt from the first header row's SubCode.
        ' That row exists at every stage, because a stage with no rows never reaches this point.
        CboProName = conset.FillComboBox(CboProName, "select Proname Name,ProCode Code from Product with (nolock) where Procode=(Select top 1 ProCode from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(Dt.Rows(K).Item("SubCode")) & ")", conset.MainCon, "")
        If CboProName.Items.Count > 0 Then CboProName.Text = CboProName.Items(0)
        CboSubProName = conset.FillComboBox(CboSubProName, "select SubProName Name,SubCode Code from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(Dt.Rows(K).Item("SubCode")) & "", conset.MainCon, "")
        If CboSubProName.Items.Count > 0 Then CboSubProName.Text = CboSubProName.Items(0)
        ' A null SizeCode falls back to size code 1.
        If Not (Dt.Rows(K).Item("SizeCode") Is DBNull.Value) Then
            CboSize = conset.FillComboBox(CboSize, "select Sizename Name,SizeCode Code from SizeMaster with (nolock) where isnull(sizecode,0)=" & Val(Dt.Rows(K).Item("SizeCode")) & "", conset.MainCon, "")
        Else
            CboSize = conset.FillComboBox(CboSize, "select Sizename Name,SizeCode Code from SizeMaster with (nolock) where isnull(sizecode,0)=1", conset.MainCon, "")
        End If
        If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items(0)
        ' A zero tax is shown blank, which matches the other zero-blanking on this form.
        If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""
        ' FillSA and Fills run only after every field, shared value and stone row above has been
        ' set.
        FillSA()
        Fills()
        ' Focus moves to grid column 97 after a successful load.
        MsfSA.Col = 97
        MsfSA.Focus()
        ' This explicit exit keeps a normal run from falling into the error handler.
        Exit Sub
EscapeRow:
        ' The error is recognised by its exact message text, so a change in the provider's wording
        ' sends it to the generic message instead.
        If Trim(Err.Description) = "There is already an open DataReader associated with this Command which must be closed first." Then
            Dt.Dispose()
            Da.Dispose()
            If MsgBox(Err.Description & "  Are You Retry", MsgBoxStyle.YesNo) = vbYes Then
                Dim rI As Integer = 0
                ' The counting loop is a delay of roughly 90 million iterations before the same
                ' query is retried.
                Do While rI <= 90000000
                    rI = rI + 1
                Loop
                ' Resume goes back to Repeat with TagStr and BStep unchanged, so the same stage's
                ' query is run again.
                Resume Repeat
            Else
                TagCon.Close()
                Exit Sub
            End If
        ElseIf Err.Description = "The SelectCommand property has not been initialized before calling 'Fill'." Then
            ' This error is retried after the same delay with no prompt, and the retries continue
            ' as long as the error recurs.
            Dim rI As Integer = 0
            Do While rI <= 90000000
                rI = rI + 1
            Loop
            GoTo Repeat
        End If

        ' Any other error shows its message and closes the header connection. Fields already
        ' loaded before the error stay as they are.
        If Trim(Err.Description) <> "" Then MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        TagCon.Close()
    End Sub
End Class
