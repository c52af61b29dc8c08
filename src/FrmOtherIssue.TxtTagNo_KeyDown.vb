' Loads a tag into the issue entry fields when a key is pressed in the tag box. The tag is looked
' up in four stock sources in turn: tagged items, non-tagged lots with a positive piece balance,
' non-tagged stones with a positive balance, and tagged stones. The first source that returns rows
' decides which fields and which stone list are filled. From the chosen row the handler fills
' weights, charge inputs and purchase-cost values, prices the metal from the bill date's rate,
' lists the tag's stones in LstSt, and works out wastage, making charge, hallmark, sale amount,
' tax and total. It reads and writes form-level state such as StrEstimate, StockBranch, PC,
' Tag_No, CounterCode, Certificate and the P* purchase fields, and ends by calling Calc, FillSA
' and Fills and moving focus in the MsfSA grid.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form
	''' <summary>
	''' F1 and Home finish inside their own branches, and keys other than F1, F3, Home and Enter are
	''' ignored. F3 fills the non-tag ID list and then runs the same load as Enter, except that
	''' StrMakerCode is cleared only on Enter.
	''' </summary>
	Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        ' KProcode is used only as the row index into Pcards and is 0 on every path, so the first
        ' returned row is always the one read. TagSqry is rebuilt several times and at each point
        ' holds whichever query the next fill or read runs.
        Dim KProcode As Long, Rs As SqlDataReader, TagSqry As String = ""
        ' SProCode, SSubCode and SSizeCode carry stone codes from a NonTagStone row into the stone
        ' combo queries. Cmdss receives the Yes/No/Cancel reply of the vendor prompt.
        Dim SProCode As Integer, SSizeCode As Integer, SSubCode As Integer, Cmdss As String, ChAv As Integer
        If e.KeyCode = Keys.F1 Then
            ' Opens the tag ID list and leaves without clearing or loading anything.
            FillTagIDs()
            Exit Sub
        ElseIf e.KeyCode = Keys.F3 Then
            ' There is no Exit Sub here, so after FillNonTagIDs the code goes on to clear the
            ' fields and load whatever TxtTagNo then holds.
            FillNonTagIDs()
        ElseIf e.KeyCode = Keys.Home Then
            ' Home resets the entry state: the counter, the stone list layout, the tag-level boxes
            ' and the purchase-cost snapshot. It then hands control to the dealer tag box instead
            ' of loading a tag.
            CounterCode = 0
            ' Clear removes columns as well as items, so all 36 columns are added again in the
            ' order that the SubItems indexes used further down depend on.
            LstSt.Clear()
            LstSt.Items.Clear()
            LstSt.Columns.Add("Rno", 25, HorizontalAlignment.Left)
            LstSt.Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            LstSt.Columns.Add("Home", 25, HorizontalAlignment.Left)
            ' Procode and Subcode have width 0. Their values stay in each list row but are not
            ' visible.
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
            LstSt.Columns.Add("D/St", 40, HorizontalAlignment.Right)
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

            ' These Tag* boxes hold the tag's own recorded figures, separate from the editable
            ' working boxes such as TxtPcs and TxtGrsWt.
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
            ' PC, PurCostPRG and the P* fields are the purchase-cost snapshot of the loaded tag.
            ' Zeroing them keeps a previous tag's cost from reaching the next entry.
            PC = 0
            PurCostPRG = ""
            PPurity = 0
            PRate = 0
            PWasPer = 0
            PWasGm = 0
            PWasFix = 0
            PWasPcs = 0
            PMCPer = 0
            PMCGm = 0
            PMCFix = 0
            PMCPcs = 0
            PHMPer = 0
            PHMGm = 0
            PHMFix = 0
            PHMPcs = 0
            TxtDealerTagID.Focus()
            ' Runs the dealer tag box's key handler directly, passing the shared conset.E1
            ' arguments, so its logic runs without a real key press.
            TxtDealerTagID_KeyDown(TxtDealerTagID, conset.E1)
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            ' StrMakerCode is cleared on Enter. The vendor prompt further down is shown only while
            ' it is blank.
            StrMakerCode = ""
        Else
            Exit Sub
        End If
        ' Repeats the Home reset so that Enter and F3 start from empty tag boxes, a zero counter
        ' and no purchase-cost snapshot.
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
        PC = 0
        PurCostPRG = ""
        PPurity = 0
        PRate = 0
        PWasPer = 0
        PWasGm = 0
        PWasFix = 0
        PWasPcs = 0
        PMCPer = 0
        PMCGm = 0
        PMCFix = 0
        PMCPcs = 0
        PHMPer = 0
        PHMGm = 0
        PHMFix = 0
        PHMPcs = 0

        ' A blank tag number sends focus back to grid column 80. Nothing is queried and no
        ' connection is opened.
        If Trim(TxtTagNo.Text) = "" Then MsfSA.Col = 80 : MsfSA.Focus() : Exit Sub

        If Trim(TxtTagNo.Text) <> "" Then
            Dim Exists As Boolean = False
            ' Finds the subproduct of the tag by trying Taged, TagStone, NonTagStone and NonTaged
            ' in that order. The first source with a live, undeleted row in StockBranch decides
            ' the result. The two tagged sources also require an empty issue date, while the
            ' non-tagged ones do not.
            Rs = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "Taged where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", conset.MainCon)
            If Rs.Read = True Then
                ' A subproduct flagged Taged = "N" skips the duplicate test, so the same
                ' non-tagged ID may sit on several grid rows. Any other flag value, or no match in
                ' all four sources, falls through to the test.
                If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo OutTagNo
            Else
                Rs = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "TagStone where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(IDate,'')='' and Branch=" & StockBranch & ")", conset.MainCon)
                If Rs.Read = True Then
                    If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo OutTagNo
                Else
                    Rs = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTagStone where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", conset.MainCon)
                    If Rs.Read = True Then
                        If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo OutTagNo
                    Else
                        Rs = conset.SKDATA("select * from SubProduct with (nolock) where Subcode=(select top 1 Subcode from " & StrEstimate & "NonTaged where TagId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & StockBranch & ")", conset.MainCon)
                        If Rs.Read = True Then
                            If UCase(Trim(Rs("Taged") & "")) = "N" Then GoTo OutTagNo
                        End If
                    End If
                End If
            End If
            ' Checks every grid row except the current one. Column 78 holds each row's tag number,
            ' and the comparison is trimmed and case-insensitive, so "ab1 " on another row blocks
            ' "AB1". Re-entering the tag already on the current row is allowed.
            For i = 0 To MsfSA.Rows.Count - 1
                If UCase(Trim(MsfSA.Item(i, 78) & "")) = UCase(Trim(TxtTagNo.Text)) And Not MsfSA.Row = i Then
                    ' Leaving here keeps the boxes cleared by the reset above, and the connection
                    ' below is never opened.
                    MsgBox("This TagNo " & UCase(Trim(TxtTagNo.Text)) & " Already Exist") : Exit Sub
                End If
            Next
        End If
' Reached after the duplicate test passes, or directly when the subproduct is non-tagged.
OutTagNo:
       
        ' Rebuilds the stone list with the same 36-column layout as Home, before any rows for the
        ' new tag are added.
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
        LstSt.Columns.Add("D/St", 40, HorizontalAlignment.Right)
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


        ' This connection serves only the DataAdapter fills inside the loop. Every exit from the
        ' loop leads to EndTran, where it is closed.
        Dim Cns As New SqlConnection(conset.TranStr)
        Cns.Open()
        ' In Modify mode, a tag already issued in the bill selected in MsfView is also accepted,
        ' so a saved issue can reload its own tags. Other modes accept only unissued stock.
        If RadioModify.Checked = True Then
            ' The first half of the union returns available stock: no issue date, no other-issue
            ' date, not deleted, and in StockBranch.
            TagSqry = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''  and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
            TagSqry = TagSqry & " union all Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "'"
            ' The second half matches the selected bill by reference number, bill number, year
            ' control, bill date and issuing branch. Val(Val(...)) turns a blank or non-numeric
            ' cell into 0, which then matches no bill.
            TagSqry = TagSqry & " and Irefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & ""))
            TagSqry = TagSqry & " and RecIssNo=" & Val(Val(MsfView.Item(MsfView.Row, "BillNo") & ""))
            TagSqry = TagSqry & " and IYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "'"
            ' The bill date is written as dd/MMM/yyyy text inside the SQL literal. The same format
            ' is used wherever a date is compared in this handler.
            TagSqry = TagSqry & " and IDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "'"
            TagSqry = TagSqry & " and IBranch=" & Val(Val(MsfView.Item(MsfView.Row, "Branch") & ""))
            TagSqry = TagSqry & " and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
        Else
            ' Outside Modify mode, only unissued, undeleted stock in StockBranch is accepted.
            TagSqry = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "Taged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''  and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
        End If
        Dim cmd As New SqlDataAdapter()
        Dim Pcards As DataTable
        Dim flag As Integer = 0
        ' Each pass runs TagSqry, and on no rows the next source is tried. After a successful
        ' fill, flag names the source: 0 Taged, 1 NonTaged, 2 NonTagStone, 3 TagStone. No rows
        ' after flag 3 reports an invalid tag. The loop ends only through GoTo EndTran, Exit While or
        ' the error handler.
        While True
            ' A new adapter and table are made on each pass, so rows from an earlier source or an
            ' earlier attempt never mix with the current one.
            cmd = New SqlDataAdapter(TagSqry, Cns)
            Pcards = New DataTable
            ' The handler is armed inside the loop. Any runtime error from here to the end of the
            ' pass jumps to ExitTran, including errors in the rate lookup, the combo fills and the
            ' stone list.
            On Error GoTo ExitTran
            cmd.Fill(Pcards)
            Cmdss = "'"
            If Pcards.Rows.Count = 0 Then
                If flag = 0 Then
' Target of the No reply, which asks again.
ASASASAS:
                    ' For certain company codes, when the tag is missing from Taged and
                    ' StrMakerCode is blank, a three-way prompt appears before non-tagged stock is
                    ' searched. Cancel ends the load, No runs FillNonTagIDs and asks again, and
                    ' Yes goes on.
                    If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0" Then
                        If Trim(StrMakerCode) = "" Then
                            Cmdss = MsgBox("Invalid Vendor." & vbCrLf & "Are You Allow [Yes]" & vbCrLf & "ReGenerate [No]" & vbCrLf & "Exit [Cancel]", vbQuestion + vbYesNoCancel + vbDefaultButton2, "K.Arun")
                            If Cmdss = vbCancel Then GoTo EndTran
                            ' No jumps back to the label, so the prompt repeats until the answer
                            ' is Yes or Cancel, or StrMakerCode is no longer blank.
                            If Cmdss = vbNo Then FillNonTagIDs() : GoTo ASASASAS
                        End If
                    End If
                    ' flag is raised before the query changes, so when this fill returns rows,
                    ' flag 1 marks them as NonTaged.
                    flag = flag + 1
                    ' NonTaged rows are receipts (R) and issues. The first three subqueries net
                    ' them into balances of pieces, gross weight and net weight. A receipt of 10
                    ' and one of 5 against issues of 12 leaves 3 pieces, so the receipt rows are
                    ' returned oldest first by RDate. Issues of 15 leave 0, the HAVING filter
                    ' drops the tag, and the search moves on. The balances come before T.*, so the
                    ' table keeps the names Pieces, GrsWeight and NetWeight for the balances and
                    ' gives the row's own duplicate columns suffixed names.
                    TagSqry = "Select (Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) Pieces,(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) GrsWeight,(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId) NetWeight,P.ProName,S.SubProName,T.* from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from " & StrEstimate & "NonTaged T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0) and T.RecIss='R'  and T.Branch=" & StockBranch & " Order By T.RDate"
                    ' Reruns the fill with the NonTaged query. No field loading happens for an
                    ' empty result.
                    Continue While
                ElseIf flag = 1 Then
' Same vendor prompt as above, shown again before NonTagStone is searched.
BSBSBSBS:
                    If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRG0" Then
                        If Trim(StrMakerCode) = "" Then
                            Cmdss = MsgBox("Invalid Vendor." & vbCrLf & "Are You Allow [Yes]" & vbCrLf & "ReGenerate [No]" & vbCrLf & "Exit [Cancel]", vbQuestion + vbYesNoCancel + vbDefaultButton2, "K.Arun")
                            If Cmdss = vbCancel Then GoTo EndTran
                            If Cmdss = vbNo Then FillNonTagIDs() : GoTo BSBSBSBS
                        End If
                    End If
                    flag = flag + 1
                    ' NonTagStone uses the same positive-piece-balance filter and returns receipt
                    ' rows ordered by RDate. Only piece balances are computed here.
                    TagSqry = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "NonTagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId  from " & StrEstimate & "NonTagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and T.Branch=" & StockBranch & " group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)  and T.RecIss='R'  and T.Branch=" & StockBranch & " Order By T.RDate "
                    Continue While
                ElseIf flag = 2 Then
                    flag = flag + 1
                    ' TagStone is searched last. Only unissued, undeleted rows qualify, with no
                    ' balance test.
                    TagSqry = "Select P.ProName,S.SubProName,T.* from " & StrEstimate & "TagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(Idate,'')=''   and isnull(OIdate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                    Continue While
                Else
                    ' All four sources came back empty. The typed text is selected, but focus then
                    ' moves to grid column 78, so the grid ends up focused.
                    MsgBox("TagNo is Not Valid One")
                    TxtTagNo.SelectionStart = 0
                    TxtTagNo.SelectionLength = Len(TxtTagNo.Text)
                    TxtTagNo.Focus()
                    MsfSA.Row = MsfSA.Row
                    MsfSA.Col = 78
                    MsfSA.Focus()
                    GoTo EndTran
                End If
            ElseIf Pcards.Rows.Count > 1 And flag = 0 Then
                MsgBox("Multy Record Found") : TxtTagNo.Focus() : GoTo EndTran
            ElseIf flag > 1 Then
            Else
                ' Reached only by a Taged search with exactly one row, or a NonTaged search. Row 0
                ' is read, which for NonTaged is the oldest receipt carrying the balances.
                KProcode = 0
                If Not Pcards.Rows(KProcode)("Pieces") Is DBNull.Value Then
                    ' Pieces are shown as a whole number. TxtTagPcs copies TxtPcs before a zero is
                    ' blanked, so the tag box can keep "0" while TxtPcs shows empty.
                    TxtPcs.Text = Format(Val(Pcards.Rows(KProcode)("Pieces")), "0")
                Else : TxtPcs.Text = ""
                End If
                TxtTagPcs.Text = TxtPcs.Text
                If Not Pcards.Rows(KProcode)("StonePcs") Is DBNull.Value Then
                    TxtTagStPcs.Text = Format(Val(Pcards.Rows(KProcode)("StonePcs")), "0")
                Else : TxtTagStPcs.Text = ""
                End If
                If Not Pcards.Rows(KProcode)("DiamondPcs") Is DBNull.Value Then
                    TxtTagDiaPcs.Text = Format(Val(Pcards.Rows(KProcode)("DiamondPcs")), "0")
                Else : TxtTagDiaPcs.Text = ""
                End If

                ' The purchase-cost mode letter and P* values are stored for the ChkPC pricing
                ' below. Null values become 0 because Val of an empty string is 0.
                PurCostPRG = UCase(Trim(Pcards.Rows(KProcode)("PRG") & ""))
                PC = Val(Pcards.Rows(KProcode)("PurRate") & "")
                PPurity = Val(Pcards.Rows(KProcode)("PPurity") & "")
                PRate = Val(Pcards.Rows(KProcode)("PRate") & "")
                PWasPer = Val(Pcards.Rows(KProcode)("PWasPer") & "")
                PWasGm = Val(Pcards.Rows(KProcode)("PWasGm") & "")
                PWasFix = Val(Pcards.Rows(KProcode)("PWasFix") & "")
                PWasPcs = Val(Pcards.Rows(KProcode)("PWasPcs") & "")
                PMCPer = Val(Pcards.Rows(KProcode)("PMCPer") & "")
                PMCGm = Val(Pcards.Rows(KProcode)("PMCGm") & "")
                PMCFix = Val(Pcards.Rows(KProcode)("PMCFix") & "")
                PMCPcs = Val(Pcards.Rows(KProcode)("PMCPcs") & "")
                PHMPer = Val(Pcards.Rows(KProcode)("PHMPer") & "")
                PHMGm = Val(Pcards.Rows(KProcode)("PHMGm") & "")
                PHMFix = Val(Pcards.Rows(KProcode)("PHMFix") & "")
                PHMPcs = Val(Pcards.Rows(KProcode)("PHMPcs") & "")

                ' OpenCloseSet "C" selects the third settings item, "O" the second, and anything
                ' else or null the first. CboSettings must hold at least three items, or the
                ' lookup throws into ExitTran.
                If Not Pcards.Rows(KProcode)("OpenCloseSet") Is DBNull.Value Then
                    If UCase(Trim(Pcards.Rows(KProcode)("OpenCloseSet") & "")) = "C" Then
                        CboSettings.Text = CboSettings.Items(2)
                    ElseIf UCase(Trim(Pcards.Rows(KProcode)("OpenCloseSet") & "")) = "O" Then
                        CboSettings.Text = CboSettings.Items(1)
                    Else
                        CboSettings.Text = CboSettings.Items(0)
                    End If
                Else
                    CboSettings.Text = CboSettings.Items(0)
                End If

                ' The working boxes are blanked when zero, after any copy into the Tag* boxes. An
                ' empty working box therefore means the value is zero.
                If Val(TxtPcs.Text) = 0 Then TxtPcs.Text = ""
                If Not Pcards.Rows(KProcode)("GrsWeight") Is DBNull.Value Then
                    TxtGrsWt.Text = Format(Val(Pcards.Rows(KProcode)("GrsWeight")), "0.000")
                Else : TxtGrsWt.Text = ""
                End If
                ' For a NonTaged lot (flag 1) the tag-level weight, stone and diamond boxes stay
                ' as cleared at the start, and only the working boxes get the lot figures. Taged
                ' rows fill both.
                If flag = 1 Or flag = 2 Then
                Else
                    TxtTagGrsWt.Text = TxtGrsWt.Text
                End If
                If Val(TxtGrsWt.Text) = 0 Then TxtGrsWt.Text = ""
                If Not Pcards.Rows(KProcode)("LessWeight") Is DBNull.Value Then
                    TxtLessWt.Text = Format(Val(Pcards.Rows(KProcode)("LessWeight")), "0.000")
                Else : TxtLessWt.Text = ""
                End If
                If Val(TxtLessWt.Text) = 0 Then TxtLessWt.Text = ""
                If Not Pcards.Rows(KProcode)("NetWeight") Is DBNull.Value Then
                    TxtNetWt.Text = Format(Val(Pcards.Rows(KProcode)("NetWeight")), "0.000")
                Else : TxtNetWt.Text = ""
                End If
                If flag = 1 Or flag = 2 Then
                Else
                    TxtTagNetWt.Text = TxtNetWt.Text
                End If
                If Val(TxtNetWt.Text) = 0 Then TxtNetWt.Text = ""
                If Not Pcards.Rows(KProcode)("RateId") Is DBNull.Value Then
                    TxtRateId.Text = Format(Val(Pcards.Rows(KProcode)("RateId")), "0.00")
                Else : TxtRateId.Text = ""
                End If
                ' Unlike the weights, the rate ID is copied to the tag box for every source that
                ' reaches here.
                TxtTagRateId.Text = TxtRateId.Text
                If Val(TxtRateId.Text) = 0 Then TxtRateId.Text = ""
                If Not Pcards.Rows(KProcode)("StoneWt") Is DBNull.Value Then
                    TxtTotStWt.Text = Format(Val(Pcards.Rows(KProcode)("StoneWt")), "0.000")
                Else : TxtTotStWt.Text = ""
                End If
                If flag = 1 Or flag = 2 Then
                Else
                    TxtTagStWt.Text = TxtTotStWt.Text
                End If
                If Val(TxtTotStWt.Text) = 0 Then TxtTotStWt.Text = ""

                If Not Pcards.Rows(KProcode)("StoneAmt") Is DBNull.Value Then
                    TxtTotStAmt.Text = Format(Val(Pcards.Rows(KProcode)("StoneAmt")), "0.00")
                Else : TxtTotStAmt.Text = ""
                End If
                If flag = 1 Or flag = 2 Then
                Else
                    TxtTagStAmt.Text = TxtTotStAmt.Text
                End If
                If Val(TxtTotStAmt.Text) = 0 Then TxtTotStAmt.Text = ""

                If Not Pcards.Rows(KProcode)("DiamondWt") Is DBNull.Value Then
                    TxtTotDiaWt.Text = Format(Val(Pcards.Rows(KProcode)("DiamondWt")), "0.000")
                Else : TxtTotDiaWt.Text = ""
                End If
                If flag = 1 Or flag = 2 Then
                Else
                    TxtTagDiaWt.Text = TxtTotDiaWt.Text
                End If
                If Val(TxtTotDiaWt.Text) = 0 Then TxtTotDiaWt.Text = ""

                If Not Pcards.Rows(KProcode)("DiamondAmt") Is DBNull.Value Then
                    TxtTotDiaAmt.Text = Format(Val(Pcards.Rows(KProcode)("DiamondAmt")), "0.00")
                Else : TxtTotDiaAmt.Text = ""
                End If
                If flag = 1 Or flag = 2 Then
                Else
                    TxtTagDiaAmt.Text = TxtTotDiaAmt.Text
                End If
                If Val(TxtTotDiaAmt.Text) = 0 Then TxtTotDiaAmt.Text = ""
                ' Wastage inputs use three decimals and making-charge and hallmark inputs use two.
                ' Each is blanked when zero, and the mode choice below reads the values with Val.
                If Not Pcards.Rows(KProcode)("WasPcs") Is DBNull.Value Then
                    TxtWasPcs.Text = Format(Val(Pcards.Rows(KProcode)("WasPcs")), "0.000")
                Else : TxtWasPcs.Text = ""
                End If
                If Val(TxtWasPcs.Text) = 0 Then TxtWasPcs.Text = ""
                If Not Pcards.Rows(KProcode)("WasPer") Is DBNull.Value Then
                    TxtWasPer.Text = Format(Val(Pcards.Rows(KProcode)("WasPer")), "0.00")
                Else : TxtWasPer.Text = ""
                End If
                If Val(TxtWasPer.Text) = 0 Then TxtWasPer.Text = ""
                If Not Pcards.Rows(KProcode)("WasFix") Is DBNull.Value Then
                    TxtWasFix.Text = Format(Val(Pcards.Rows(KProcode)("WasFix")), "0.000")
                Else : TxtWasFix.Text = ""
                End If
                If Val(TxtWasFix.Text) = 0 Then TxtWasFix.Text = ""
                If Not Pcards.Rows(KProcode)("WasGm") Is DBNull.Value Then
                    TxtWasgm.Text = Format(Val(Pcards.Rows(KProcode)("WasGm")), "0.000")
                Else : TxtWasgm.Text = ""
                End If
                If Val(TxtWasgm.Text) = 0 Then TxtWasgm.Text = ""
                If Not Pcards.Rows(KProcode)("McPcs") Is DBNull.Value Then
                    TxtMCpcs.Text = Format(Val(Pcards.Rows(KProcode)("McPcs")), "0.00")
                Else : TxtMCpcs.Text = ""
                End If
                If Val(TxtMCpcs.Text) = 0 Then TxtMCpcs.Text = ""
                If Val(TxtMCpcs.Text) = 0 Then TxtMCpcs.Text = ""
                If Not Pcards.Rows(KProcode)("McPer") Is DBNull.Value Then
                    TxtMCper.Text = Format(Val(Pcards.Rows(KProcode)("McPer")), "0.00")
                Else : TxtMCper.Text = ""
                End If
                If Val(TxtMCper.Text) = 0 Then TxtMCper.Text = ""
                If Not Pcards.Rows(KProcode)("McFix") Is DBNull.Value Then
                    TxtMCfix.Text = Format(Val(Pcards.Rows(KProcode)("McFix")), "0.00")
                Else : TxtMCfix.Text = ""
                End If
                If Val(TxtMCfix.Text) = 0 Then TxtMCfix.Text = ""
                If Not Pcards.Rows(KProcode)("McGm") Is DBNull.Value Then
                    TxtMCgm.Text = Format(Val(Pcards.Rows(KProcode)("McGm")), "0.00")
                Else : TxtMCgm.Text = ""
                End If
                If Val(TxtMCgm.Text) = 0 Then TxtMCgm.Text = ""
                If Not Pcards.Rows(KProcode)("HMPcs") Is DBNull.Value Then
                    TxtHMpcs.Text = Format(Val(Pcards.Rows(KProcode)("HMPcs")), "0.00")
                Else : TxtHMpcs.Text = ""
                End If
                If Val(TxtHMpcs.Text) = 0 Then TxtHMpcs.Text = ""
                If Not Pcards.Rows(KProcode)("HMPer") Is DBNull.Value Then
                    TxtHMper.Text = Format(Val(Pcards.Rows(KProcode)("HMPer")), "0.00")
                Else : TxtHMper.Text = ""
                End If
                If Val(TxtHMper.Text) = 0 Then TxtHMper.Text = ""
                If Not Pcards.Rows(KProcode)("HMFix") Is DBNull.Value Then
                    TxtHMfix.Text = Format(Val(Pcards.Rows(KProcode)("HMFix")), "0.00")
                Else : TxtHMfix.Text = ""
                End If
                If Val(TxtHMfix.Text) = 0 Then TxtHMfix.Text = ""
                If Not Pcards.Rows(KProcode)("HMGm") Is DBNull.Value Then
                    TxtHMgm.Text = Format(Val(Pcards.Rows(KProcode)("HMGm")), "0.00")
                Else : TxtHMgm.Text = ""
                End If
                If Val(TxtHMgm.Text) = 0 Then TxtHMgm.Text = ""
                ' PictPath is a file name relative to the folder in TxtPictPath.
                Dim PictPath As String = Trim(Pcards.Rows(KProcode)("PictPath") & "")
                TxtDealerTagID.Text = Trim(Pcards.Rows(KProcode)("DealerTagID") & "")
                TxtMaker.Text = Val(Trim(Pcards.Rows(KProcode)("Maker") & ""))
                Tag_No = Val(Trim(Pcards.Rows(KProcode)("TagNo") & ""))
                CounterCode = Val(Trim(Pcards.Rows(KProcode)("Counter") & ""))
                Certificate = UCase(Trim(Pcards.Rows(KProcode)("Certificate") & ""))
                ' The default picture from the program folder is loaded first. A blank PictPath,
                ' or a file that Dir cannot find, leaves it showing.
                PhotoPicture.Visible = True
                PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
                If Trim(PictPath) <> "" Then
                    If Dir(Trim(TxtPictPath.Text) & "\" & Trim(PictPath), vbNormal) <> "" Then
                        PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(PictPath))
                    Else
                        PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
                    End If
                Else
                    PhotoPicture.Load(conset.SKCurDir & "\sksun.jpg")
                End If
                ' The row's own Rate is used only when positive. It is replaced below whenever the
                ' subproduct pricing lookup finds a row.
                If Val(Pcards.Rows(KProcode)("Rate") & "") > 0 Then
                    TxtRate.Text = Format(Val(Pcards.Rows(KProcode)("Rate") & ""), "0.00")
                End If
                ' ProCode is cleared and then set from the subproduct's product. The subproduct
                ' combo is filled only when that product is found.
                ProCode = 0
                RsCategory = conset.SKDATA("select top 1 Procode from SubProduct D with (nolock) where subcode =" & Val(Pcards.Rows(KProcode)("SubCode") & "") & "", conset.MainCon)
                If RsCategory.Read Then
                    ProCode = Val(RsCategory("Procode") & "")
                    CboSubProName = conset.FillComboBox(CboSubProName, "select SubProName Name,SubCode Code from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(Pcards.Rows(KProcode)("SubCode")) & "", conset.MainCon, "")
                    If CboSubProName.Items.Count > 0 Then CboSubProName.Text = CboSubProName.Items(0)
                End If
                RsCategory.Close()
                ' FillWastate runs after ProCode and CboSubProName have been set for this tag.
                FillWastate()
                If Not Pcards.Rows(KProcode)("SubCode") Is DBNull.Value Then
                    Dim SProQry As String = ""
                    ' Walks from the subproduct's product through ProductGroup, StockGroup and
                    ' StockType to Metal, taking the first match at each step. It returns the
                    ' stock type, both metal code columns, the purity, the product category and
                    ' that category's tax percent.
                    SProQry = "Select " & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=" & _
                        "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=" & _
                        "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode," & _
                        "(select top 1 MetalCode from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode=" & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=" & _
                        "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=" & _
                        "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode," & _
                        "(select top 1 Metal_Code from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode=" & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=" & _
                        "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=" & _
                        "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code," & _
                        "(select top 1 Purity from StockType with (nolock) where StockTypeCode=" & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=" & _
                        "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=" & _
                        "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode)) Tax,ProCode "
                    ' The subcode is concatenated without Val. This is reached only when it is not
                    ' null.
                    SProQry = SProQry & " from SubProduct D with (nolock) where subcode =" & Pcards.Rows(KProcode)("SubCode")
                    RsCategory = conset.SKDATA(SProQry, conset.MainCon)
                    ' These shared values are reset before reading, so a subproduct with no chain
                    ' match leaves zeros and blanks rather than the previous tag's values.
                    Metal_code = 0
                    MetalCode = ""
                    StockTypeCode = 0
                    ProCode = 0
                    Purity = 0.0
                    CategoryCode = ""

                    If RsCategory.Read Then
                        ' Each value is taken only when the column is not null. The others keep
                        ' the values just reset.
                        If Not RsCategory("metalcode") Is DBNull.Value Then MetalCode = RsCategory("metalcode")
                        If Not RsCategory("metal_code") Is DBNull.Value Then Metal_code = Val(RsCategory("metal_code") & "")
                        If Not RsCategory("StockTypeCode") Is DBNull.Value Then StockTypeCode = Val(RsCategory("StockTypeCode") & "")
                        If Not RsCategory("ProCode") Is DBNull.Value Then ProCode = Val(RsCategory("ProCode") & "")
                        If Not RsCategory("purity") Is DBNull.Value Then Purity = RsCategory("Purity")
                        If Not RsCategory("Tax") Is DBNull.Value Then Tax = RsCategory("Tax")
                        If Not RsCategory("Category") Is DBNull.Value Then CategoryCode = RsCategory("Category")
                        ' The rate comes from bullionJewel with the bill date, a stock type code
                        ' and "SRate". For one group of company codes, products 1 and 25 are
                        ' priced with stock type 26 instead of their own. Every other case uses
                        ' the subproduct's stock type. The rate is formatted to two decimals.
                        If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                            TxtRate.Text = Format(Val(conset.bullionJewel(Format((DtpBillDate.Value), "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                        ElseIf UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                            If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                                TxtRate.Text = Format(Val(conset.bullionJewel(Format((DtpBillDate.Value), "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                            Else
                                TxtRate.Text = Format(Val(conset.bullionJewel(Format((DtpBillDate.Value), "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                            End If
                        Else
                            TxtRate.Text = Format(Val(conset.bullionJewel(Format((DtpBillDate.Value), "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                        End If
                        ' A zero rate stops the load unless MetalCode is "O". Boxes already filled
                        ' keep their values, and no stones, amounts or totals are built.
                        If Val(TxtRate.Text) = 0 And MetalCode <> "O" Then MsgBox("Invalid Rate Master") : GoTo EndTran

                        ' A flat PlusRate takes precedence over PlusRatePer. A rate of 5000.00
                        ' with PlusRatePer 2 becomes 5000 + 100 = 5100.00, while PlusRate 50 gives
                        ' 5050.00 and the percentage is not applied.
                        If Val(PlusRate & "") <> 0 Then
                            TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate & ""), "0.00")
                        Else
                            If Val(PlusRatePer & "") <> 0 Then
                                TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * Val(Val(PlusRatePer & "") / 100)), "0.00")
                            End If
                        End If

                        ' TxtPurity also serves as the nonzero check in the "G" purchase-cost
                        ' branch below.
                        TxtPurity.Text = Purity
                    Else
                        ' No pricing row was found. The rate is blanked and TxtPurity keeps its
                        ' earlier text.
                        TxtRate.Text = ""
                    End If
                Else
                    TxtRate.Text = ""
                End If

                ' With ChkPC checked, pricing switches to purchase cost according to PRG. PRG is
                ' trimmed but compared case-sensitively, and a blank or other letter keeps the
                ' sale pricing.
                If ChkPC.Checked = True Then
                    If Trim(Pcards.Rows(KProcode)("PRG") & "") <> "" Then
                        ' Mode "P": the rate and rate ID both become PRate when it is positive.
                        ' Every wastage, making-charge and hallmark input is forced to 0, so only
                        ' weight times purchase rate remains.
                        If Trim(Pcards.Rows(KProcode)("PRG") & "") = "P" Then
                            If Val(Pcards.Rows(KProcode)("PRate") & "") > 0 Then
                                TxtRate.Text = Format(Val(Pcards.Rows(KProcode)("PRate") & ""), "0.00")
                                TxtRateId.Text = Format(Val(Pcards.Rows(KProcode)("PRate") & ""), "0.00")
                            End If
                            TxtWasPer.Text = 0
                            TxtWasFix.Text = 0
                            TxtWasgm.Text = 0
                            TxtWasPcs.Text = 0
                            TxtMCper.Text = 0
                            TxtMCfix.Text = 0
                            TxtMCgm.Text = 0
                            TxtMCpcs.Text = 0
                            TxtHMper.Text = 0
                            TxtHMfix.Text = 0
                            TxtHMgm.Text = 0
                            TxtHMpcs.Text = 0
                        ElseIf Trim(Pcards.Rows(KProcode)("PRG") & "") = "G" Then
                            ' Mode "G": the rate becomes PRate × PPurity / 100, for example 6000 ×
                            ' 91.6 / 100 = 5496.00. All three of PRate, PPurity and TxtPurity must
                            ' be nonzero, otherwise the sale rate stays. The charge inputs are
                            ' replaced by the purchase charges, written without formatting.
                            If Val(Pcards.Rows(KProcode)("PRate") & "") > 0 And Val(Pcards.Rows(KProcode)("PPurity") & "") > 0 And Val(TxtPurity.Text) <> 0 Then
                                TxtRate.Text = Format((Val(Pcards.Rows(KProcode)("PRate") & "") * Val(Pcards.Rows(KProcode)("PPurity") & "")) / 100, "0.00")
                            End If
                            TxtWasPer.Text = Val(Pcards.Rows(KProcode)("PWasPer") & "")
                            TxtWasFix.Text = Val(Pcards.Rows(KProcode)("PWasFix") & "")
                            TxtWasgm.Text = Val(Pcards.Rows(KProcode)("PWasGm") & "")
                            TxtWasPcs.Text = Val(Pcards.Rows(KProcode)("PWasPcs") & "")
                            TxtMCper.Text = Val(Pcards.Rows(KProcode)("PMCPer") & "")
                            TxtMCfix.Text = Val(Pcards.Rows(KProcode)("PMCFix") & "")
                            TxtMCgm.Text = Val(Pcards.Rows(KProcode)("PMCGm") & "")
                            TxtMCpcs.Text = Val(Pcards.Rows(KProcode)("PMCPcs") & "")
                            TxtHMper.Text = Val(Pcards.Rows(KProcode)("PHMPer") & "")
                            TxtHMfix.Text = Val(Pcards.Rows(KProcode)("PHMFix") & "")
                            TxtHMgm.Text = Val(Pcards.Rows(KProcode)("PHMGm") & "")
                            TxtHMpcs.Text = Val(Pcards.Rows(KProcode)("PHMPcs") & "")
                        End If
                    End If
                End If
                ' Tax is zeroed after the category lookup set it. The amount formulas below use
                ' Tax as it stands after Calc.
                Tax = 0
                ' Wastage takes the first nonzero input in this order: percent of weight, fixed,
                ' per gram times weight, per piece times pieces. Weight is gross when
                ' ChkSalWasGrsWt is checked and net otherwise. The result is rounded to two
                ' decimals and shown with three, so net 10.000 at 8 % gives 0.80, shown as
                ' "0.800".
                If Val(TxtWasPer.Text) <> 0 Then
                    If ChkSalWasGrsWt.Checked = True Then
                        Wastage = Format(Val(Format(Val((Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100), "0.00")), "0.000")
                    Else
                        Wastage = Format(Val(Format(Val((Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.00")), "0.000")
                    End If
                Else
                    If Val(TxtWasFix.Text) <> 0 Then
                        Wastage = Format(Val(Format(Val(TxtWasFix.Text), "0.00")), "0.000")
                    Else
                        If Val(TxtWasgm.Text) <> 0 Then
                            If ChkSalWasGrsWt.Checked = True Then
                                Wastage = Format(Val(Format(Val((Val(TxtGrsWt.Text) * Val(TxtWasgm.Text))), "0.00")), "0.000")
                            Else
                                Wastage = Format(Val(Format(Val((Val(TxtNetWt.Text) * Val(TxtWasgm.Text))), "0.00")), "0.000")
                            End If
                        Else
                            ' When every input is zero this gives pieces × 0 = 0.000.
                            Wastage = Format(Val(Format(Val((Val(TxtPcs.Text) * Val(TxtWasPcs.Text))), "0.00")), "0.000")
                        End If
                    End If
                End If
                TxtWasVal.Text = Wastage
                TxtWasValCheck.Text = Wastage
                ' TxtWasAmt is wastage times rate, unformatted. For example, 0.8 × 5100 = 4080.
                TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)
                ' The shown mode is chosen from positive inputs in the order FIX, PCS, %, GM, with
                ' % when none is positive. Only the chosen input box is left visible.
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
                ' The making charge uses the same first-nonzero order as wastage, but percent and
                ' per-gram always use net weight, whatever ChkSalWasGrsWt says. Net 10 at 12 %
                ' gives 1.20, and 350 per gram gives 3500.00.
                If Val(TxtMCper.Text) <> 0 Then
                    Mc = Format(Val(Format(Val((Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100), "0.00")), "0.00")
                Else
                    If Val(TxtMCfix.Text) <> 0 Then
                        Mc = Format(Val(TxtMCfix.Text), "0.00")
                    Else
                        If Val(TxtMCgm.Text) <> 0 Then
                            Mc = Format(Val((Val(TxtNetWt.Text) * Val(TxtMCgm.Text))), "0.00")
                        Else
                            Mc = Format(Val((Val(TxtPcs.Text) * Val(TxtMCpcs.Text))), "0.00")
                        End If
                    End If
                End If
                ' The computed charge is kept in a check box next to its inputs.
                TxtMCValCheck.Text = Mc
                ' The making-charge mode box follows the same FIX, PCS, %, GM order as wastage.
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
                ' Hallmark follows the same scheme as the making charge, on net weight or pieces.
                If Val(TxtHMper.Text) <> 0 Then
                    HM = Format(Val(Format(Val((Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100), "0.00")), "0.00")
                Else
                    If Val(TxtHMfix.Text) <> 0 Then
                        HM = Format(Val(TxtHMfix.Text), "0.00")
                    Else
                        If Val(TxtHMgm.Text) <> 0 Then
                            HM = Format(Val((Val(TxtNetWt.Text) * Val(TxtHMgm.Text))), "0.00")
                        Else
                            HM = Format(Val((Val(TxtPcs.Text) * Val(TxtHMpcs.Text))), "0.00")
                        End If
                    End If
                End If
                TxtHMValCheck.Text = HM
                ' The hallmark mode box follows the same FIX, PCS, %, GM order.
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
                ' For a tagged item or a tag stone, the unissued TagStone rows of the tag are
                ' listed. Modify or Show mode adds the rows issued in the selected bill. Category
                ' is joined on the stone product, so each row carries its tax percent.
                If flag = 0 Or flag = 3 Then
                    TagSqry = "Select C.Categorycode,C.Tax,P.ProName,S.SubProName,T.* from " & StrEstimate & "TagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode  inner join " & conset.MAINDB & ".DBO.Category C on C.CategoryCode=P.Category left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "'  and isnull(Idate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                    If RadioModify.Checked = True Or RadioShow.Checked = True Then
                        TagSqry = TagSqry & " union all Select C.Categorycode,C.Tax,P.ProName,S.SubProName,T.* from " & StrEstimate & "TagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode  inner join " & conset.MAINDB & ".DBO.Category C on C.CategoryCode=P.Category left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "'"
                        TagSqry = TagSqry & " and Irefno=" & Val(Val(MsfView.Item(MsfView.Row, "RefNo") & ""))
                        TagSqry = TagSqry & " and RecIssNo=" & Val(Val(MsfView.Item(MsfView.Row, "BillNo") & ""))
                        TagSqry = TagSqry & " and IYearControl='" & Trim(MsfView.Item(MsfView.Row, "YearControl") & "") & "'"
                        TagSqry = TagSqry & " and IDate='" & Format(MsfView.Item(MsfView.Row, "RDate"), "dd/MMM/yyyy") & "'"
                        TagSqry = TagSqry & " and IBranch=" & Val(Val(MsfView.Item(MsfView.Row, "Branch") & ""))
                        TagSqry = TagSqry & " and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                    End If
                ElseIf flag = 1 Or flag = 2 Then
                    TagSqry = "Select C.Categorycode,C.Tax,P.ProName,S.SubProName,T.* from " & StrEstimate & "NonTagStone T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.StoneProcode  inner join " & conset.MAINDB & ".DBO.Category C on C.CategoryCode=P.Category left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.StoneProcode and S.Subcode=T.StoneSubcode where T.tagID='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "'  and isnull(Idate,'')='' and isnull(T.De,'')<>'Y'  and T.Branch=" & StockBranch & ""
                End If
                ' The stone rows are read through conset.TranCon, not through the connection
                ' opened above.
                Rs = conset.SKDATA(TagSqry, conset.TranCon)
                ' r counts the list rows added, and STax holds the tax of the current stone row.
                r = 0
                STax = 0
                While Rs.Read
                    ' For a NonTagStone source, the rows fill the single-stone entry boxes and
                    ' combos instead of list rows. With several rows, each one overwrites the
                    ' last, so the final row's values remain.
                    If flag = 2 Then
                        If Not Rs("StoneProcode") Is DBNull.Value Then SProCode = Val(Rs("StoneProcode"))
                        If Not Rs("StoneSubCode") Is DBNull.Value Then SSubCode = Val(Rs("StoneSubCode"))
                        If Not Rs("StSizeCode") Is DBNull.Value Then SSizeCode = Val(Rs("StSizeCode"))
                        If Not Rs("Pieces") Is DBNull.Value Then TxtStPcs.Text = Format(Val(Rs("Pieces")), "0")
                        If Not Rs("GrsWeight") Is DBNull.Value Then TxtStWt.Text = Format(Val(Rs("GrsWeight")), "0.00")
                        If Not Rs("Rate") Is DBNull.Value Then TxtStRate.Text = Format(Val(Rs("Rate")), "0.00")
                        If Not Rs("Amount") Is DBNull.Value Then TxtStAmt.Text = Format(Val(Rs("Amount")), "0.00")
                        ' Dealer tag, purchase cost, maker, tag number, counter and certificate
                        ' are taken only while still blank or zero, so the first row that carries
                        ' a value supplies it.
                        If Trim(TxtDealerTagID.Text) = "" Then
                            If Not Rs("DealerTagID") Is DBNull.Value Then
                                TxtDealerTagID.Text = Trim(Rs("DealerTagID"))
                            End If
                        End If
                        If Val(PC) = 0 Then
                            PC = Val(Rs("PurRate") & "")
                        End If
                        If Val(Trim(TxtMaker.Text)) = 0 Then
                            If Not Rs("Maker") Is DBNull.Value Then
                                TxtMaker.Text = Val(Trim(Rs("Maker")))
                            End If
                        End If
                        If Val(Tag_No) = 0 Then
                            If Not Rs("TagNo") Is DBNull.Value Then
                                Tag_No = Val(Trim(Rs("TagNo")))
                            End If
                        End If
                        If Val(CounterCode) = 0 Then
                            If Not Rs("counter") Is DBNull.Value Then
                                CounterCode = Val(Trim(Rs("Counter") & ""))
                            End If
                        End If
                        If Trim(Certificate) = "" Then
                            If Not Rs("Certificate") Is DBNull.Value Then
                                Certificate = UCase(Trim(Rs("Certificate") & ""))
                            End If
                        End If
                        
                        ' PCG "G" shows GRAM, "C" shows CARAT, and anything else, including null,
                        ' shows PIECES.
                        CboPCW.Text = "PIECES"
                        If Trim(Rs("PCG") & "") = "G" Then
                            CboPCW.Text = "GRAM"
                        ElseIf Trim(Rs("PCG") & "") = "C" Then
                            CboPCW.Text = "CARAT"
                        Else
                            CboPCW.Text = "PIECES"
                        End If
                        ' Only active products with metal T or D qualify. When none matches, the
                        ' combo keeps whatever text it had.
                        CboStProcode = conset.FillComboBox(CboStProcode, "select ProName Name,ProCode Code from Product with (nolock) where procode=" & Val(SProCode) & " and isnull(active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", conset.MainCon, "")
                        If CboStProcode.Items.Count > 0 Then CboStProcode.Text = CboStProcode.Items(0)
                        ' The product code is read from the combo text after the first backtick.
                        ' With no backtick, the whole text goes to Val, and a leading name then
                        ' yields 0.
                        CboStSubcode = conset.FillComboBox(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct with (nolock) where Subcode=" & Val(SSubCode) & " and isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SubProName", conset.MainCon, "")
                        If CboStSubcode.Items.Count > 0 Then CboStSubcode.Text = CboStSubcode.Items(0)
                        CboStSize = conset.FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where sizecode=" & Val(SSizeCode) & " and isnull(active,'')<>'N'  and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SizeName", conset.MainCon, "", 1)
                        If CboStSize.Items.Count > 0 Then CboStSize.Text = CboStSize.Items(0)
                    Else
                        ' The new item's text is the running row number. Because SubItems(0) is
                        ' the item text itself, each SubItems.Add(n) lands at index n + 1. The
                        ' argument n is only the initial text and is overwritten by .Text at once,
                        ' leaving indexes 0 to 18 in place.
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(TxtTagNo.Text)
                        ' The Home column gets "H" only when the tag number is blank.
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = IIf(Trim(TxtTagNo.Text) = "", "H", "")
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(7).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(8).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(9).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(11).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(12).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(13).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(14).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(15).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(16).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(17).Text = ""
                        ' After the placeholders, indexes 3 to 18 match the Procode through Total
                        ' columns. A null database column leaves its placeholder as "".
                        If Not Rs("ProCode") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(3).Text = (Rs("ProCode"))
                        If Not Rs("SubCode") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(4).Text = (Rs("SubCode"))
                        If Not Rs("Pieces") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(5).Text = Format(Val(Rs("Pieces")), "0")
                        If Not Rs("GrsWeight") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(6).Text = Format(Val(Rs("GrsWeight")), "0.00")
                        If Not Rs("Rate") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(7).Text = Format(Val(Rs("Rate")), "0.00")
                        If Not Rs("Amount") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(8).Text = Format(Val(Rs("Amount")), "0.00")
                        ' Stone product and subproduct cells are stored as the name, 100 spaces, a
                        ' backtick and the code. This is the shape the backtick parsing above
                        ' reads back.
                        If Not Rs("StoneProCode") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(9).Text = Rs("ProName") & Space(100) & "`" & Rs("stoneProcode")
                        If Not Rs("StoneSubCode") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(10).Text = Rs("SubProName") & Space(100) & "`" & Rs("StoneSubcode")
                        If Not Rs("PCG") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(12).Text = Rs("PCG")
                        ' IntLineSet fills the StoneLine column of every added row.
                        .Items(.Items.Count - 1).SubItems(13).Text = IntLineSet
                        ' A null DiaStone is stored as "T".
                        If Not Rs("DiaStone") Is DBNull.Value Then
                            .Items(.Items.Count - 1).SubItems(14).Text = UCase(Trim(Rs("DiaStone")))
                        Else
                            .Items(.Items.Count - 1).SubItems(14).Text = "T"
                        End If
                        If Not Rs("CategoryCode") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(15).Text = Rs("CategoryCode")
                        If Not Rs("Tax") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(16).Text = Rs("Tax")
                        ' Stone tax is amount × tax percent / 100: 2000 at 3 % gives 60.00 and a
                        ' Total cell of 2060.00. With no tax percent, the Tax cell stays "" and
                        ' Total is the amount alone.
                        STax = Format((Val((Val(.Items(.Items.Count - 1).SubItems(8).Text) * Val(.Items(.Items.Count - 1).SubItems(16).Text)) / 100)), "0.00")
                        If Not Rs("Tax") Is DBNull.Value Then .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                        .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(17).Text) + Val(.Items(.Items.Count - 1).SubItems(8).Text), "0.00")
                        ' From here each Add appends the next column in order, from DiaStWt at 19
                        ' to PC at 35. Zero or missing stone weights are stored as 0.
                        If Not Val(Rs("DiaStnWt") & "") = 0 Then .Items(.Items.Count - 1).SubItems.Add(18).Text = (Val(Rs("DiaStnWt") & "")) Else .Items(.Items.Count - 1).SubItems.Add(18).Text = 0
                        If Not Val(Rs("DiaStnWtCT") & "") = 0 Then .Items(.Items.Count - 1).SubItems.Add(19).Text = (Val(Rs("DiaStnWtCT") & "")) Else .Items(.Items.Count - 1).SubItems.Add(19).Text = 0
                        If Not Val(Rs("DiaStnWtGM") & "") = 0 Then .Items(.Items.Count - 1).SubItems.Add(20).Text = (Val(Rs("DiaStnWtGM") & "")) Else .Items(.Items.Count - 1).SubItems.Add(20).Text = 0
                        ' The Settings cell is the first letter of the CboSettings text,
                        ' upper-cased.
                        .Items(.Items.Count - 1).SubItems.Add(21).Text = UCase(Mid(Trim(CboSettings.Text), 1, 1))
                        .Items(.Items.Count - 1).SubItems.Add(22).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(23).Text = 0
                        ' Counter, size codes, tag types and maker go through Val, so nulls become
                        ' 0. DealerTagID and certificate are kept as trimmed text.
                        .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(Rs("Counter") & "")
                        .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(Rs("SizeCode") & "")
                        .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(Rs("StSizeCode") & "")
                        .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(Rs("TagType") & "")
                        .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(Rs("StTagType") & "")
                        .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(Rs("DealerTagID") & "")
                        .Items(.Items.Count - 1).SubItems.Add(30).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(Trim(Rs("Maker") & ""))
                        .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(Trim(Rs("TagNo") & ""))

                        .Items(.Items.Count - 1).SubItems.Add(33).Text = UCase(Trim(Rs("Certificate") & ""))
                        ' The first nonzero purchase rate met is kept in PC. A row read while PC
                        ' is still 0 stores its own PurRate text and sets PC, and later rows store
                        ' PC.
                        If Val(PC) = 0 Then
                            .Items(.Items.Count - 1).SubItems.Add(34).Text = UCase(Trim(Rs("PurRate") & ""))
                            PC = Val(Rs("PurRate") & "")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(34).Text = PC
                        End If


                        r = r + 1
                    End If
                End While
                ChAv = 0
            End With
            ' Calc runs before the amount formulas, which read TxtDiaTax, TxtStnTax and
            ' TxtOtherAmt.
            Calc()
            ' For PURCHASE or EXCHANGE, wastage is deducted from net weight and Total is the
            ' amount minus tax. Net 10, wastage 0.8, rate 5000 and Mc 500 give 9.2 × 5000 + 500 =
            ' 46500.00. Tax at 3 % gives 1395.0, and Total is 45105.00.
            If Trim(CboOnlineType.Text) = "PURCHASE" Or Trim(CboOnlineType.Text) = "EXCHANGE" Then
                TxtSalAmt.Text = Format((Val((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text))) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                ' Tax is worked on the amount before diamond and stone values, then diamond and
                ' stone tax are added. It is kept to one decimal.
                TxtTax.Text = Format(Val(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                ' The amount is recomputed with diamond and stone values plus their taxes added.
                TxtSalAmt.Text = Format(Val((Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTotal.Text = Format(Val(TxtSalAmt.Text) - Val(TxtTax.Text), "0.00")
            Else
                ' For the sale side, wastage is added to net weight. The listed company codes and
                ' all others use the same formulas. Net 10, wastage 0.8, rate 5000 and Mc 500 give
                ' 10.8 × 5000 + 500 = 54500.00, tax at 3 % is 1635.0, and Total is 56135.00.
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    ' With StrRateMode set, the metal value is left out and the amount is charges
                    ' plus other amount plus pieces × rate ID. HM 0, Mc 500, 2 pieces and rate ID
                    ' 100 give 700.00. Diamond and stone values net of their taxes are then added.
                    If StrRateMode = True Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        ' Without StrRateMode, the metal value is (net + wastage) × rate. Diamond
                        ' and stone values net of their taxes are added after the tax is worked
                        ' out.
                        TxtSalAmt.Text = Format(Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                Else
                    If StrRateMode = True Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")

                        TxtTax.Text = Format(Val(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        TxtSalAmt.Text = Format(Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")

                        TxtTax.Text = Format(Val(Val((Val(TxtSalAmt.Text) * Val(Tax)) / 100)) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val((Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                End If
                ' On the sale side, tax is added to reach Total.
                TxtTotal.Text = Format(Val(TxtSalAmt.Text) + Val(TxtTax.Text), "0.00")
            End If

            ' The product, subproduct and size combos are set from row 0 of Pcards for every
            ' source, including the stone sources.
            CboProName = conset.FillComboBox(CboProName, "select Proname Name,ProCode Code from Product with (nolock) where Procode=(Select top 1 ProCode from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(Pcards.Rows(KProcode)("SubCode") & "") & ")", conset.MainCon, "")
            If CboProName.Items.Count > 0 Then CboProName.Text = CboProName.Items(0)
            CboSubProName = conset.FillComboBox(CboSubProName, "select SubProName Name,SubCode Code from SubProduct with (nolock) where isnull(Subcode,0)=" & Val(Pcards.Rows(KProcode)("SubCode") & "") & "", conset.MainCon, "")
            If CboSubProName.Items.Count > 0 Then CboSubProName.Text = CboSubProName.Items(0)
            If Not Pcards.Rows(KProcode)("SizeCode") Is DBNull.Value Then
                CboSize = conset.FillComboBox(CboSize, "select Sizename Name,SizeCode Code from SizeMaster with (nolock) where isnull(sizecode,0)=" & Val(Pcards.Rows(KProcode)("SizeCode")) & "", conset.MainCon, "")
            Else
                ' A tag without a size code selects the size master row with code 1.
                CboSize = conset.FillComboBox(CboSize, "select Sizename Name,SizeCode Code from SizeMaster with (nolock) where isnull(sizecode,0)=1", conset.MainCon, "")
            End If
            If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items(0)
            ' A zero tax is shown as blank, after Total has already used it.
            If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""
            ' FillSA and then Fills run only after every box and the stone list are set.
            FillSA()
            Fills()
            ' After a non-tagged source, focus goes to grid column 81. Otherwise it goes to column
            ' 97, and for a list of company codes the grid's key handler is run with conset.E1, as
            ' if a key had been pressed there.
            If flag = 1 Or flag = 2 Then
                MsfSA.Col = 81
                MsfSA.Focus()
            Else
                MsfSA.Col = 97
                MsfSA.Focus()
                If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR86" Then
                    MsfSalEstimate_KeyDown(MsfSA, conset.E1)
                End If
            End If
            ' The successful load jumps past the error handler to the shared exit.
            GoTo EndTran
' ExitTran is reached only through the On Error handler armed in the loop.
ExitTran:
            ' On the open-reader error, this pass's table and adapter are disposed and a retry is
            ' offered. Yes pauses in an empty counting loop, clears the error state with On Error
            ' GoTo -1, and reruns the pass with the current TagSqry and flag. No ends the load.
            If Trim(Err.Description) = "There is already an open DataReader associated with this Command which must be closed first." Then
                Pcards.Dispose() : cmd.Dispose()
                If MsgBox(Err.Description & "  Are You Retry", vbYesNo) = vbYes Then
                    For I = 0 To 90000000 Step 1 : Next
                    On Error GoTo -1
                    Continue While
                End If
                GoTo EndTran
            End If
            ' Any error other than the uninitialized SelectCommand message leaves the loop so its
            ' text can be shown. That one message pauses and runs the pass again.
            If Err.Description <> "The SelectCommand property has not been initialized before calling 'Fill'." Then Exit While
            For I = 0 To 90000000 Step 1 : Next
        End While
        ' Reached only through Exit While from the handler. The error text is shown when it is not
        ' blank.
        If Trim(Err.Description) <> "" Then MsgBox(Err.Description)
' Every exit from the loop converges here, so the connection is closed once on each of these
' paths.
EndTran:
        Cns.Close()
    End Sub
  
End Class
