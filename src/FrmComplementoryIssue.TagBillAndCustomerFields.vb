' Handles keyboard entry on the complementary issue form's tag, weight and bill fields, and fills
' product, stock and customer details from the database. Enter on the tag box first looks for an
' unissued tagged item, then for non-tagged stock with a positive piece balance, and records which
' one matched in StrNonTag. Enter on the bill box and Escape on the tag box run the same bill
' check: a bill that already has a complement issue is rejected, and otherwise the sale's customer
' code is passed to TxtCusCode_KeyDown to fill the name and address. Escape then calls SaveTran,
' so a bill must pass this check, or be waived, before saving.
Imports System.Data.SqlClient
Partial Public Class FrmComplementoryIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TxtCusCode_KeyDown has no Handles clause, so customer details load only when the bill-check
    ''' code calls it directly.
    ''' </summary>
    Public WithEvents TxtCusCode As TextBox

    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        Dim Dts As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            Dim Pro As Integer
            Dim Sub1 As Integer
            Dim SavFileName As String
            Dim PictCnt As Boolean
            ' The default photo is loaded before the lookup so a failed lookup never leaves the
            ' previous tag's picture showing.
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")

            If Trim(TxtTagNo.Text) = "" Then
                MsgBox("Invalid TagNo", MsgBoxStyle.Critical, "R.Mohan")
                Exit Sub
            End If
            ' Counts fallback passes; 0 means only the tagged table has been searched so far.
            Dim Tmpi As Integer = 0
            ' "N" marks a tagged item; it becomes "Y" just before the non-tagged query runs.
            StrNonTag = "N"
            TxtPieces.Text = ""
            TxtGrsWt.Text = ""
            TxtTotPcs.Text = ""
            ' An empty IDate means the tag has not been issued yet; quotes in the tag are doubled
            ' before it is placed in the SQL text.
            Dts = SKDATA("select * from Taged where TAgId='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(IDate,'')='' ", TranCon)
' This is the jump target for the non-tagged retry; the same loop reads whichever reader Dts
' currently holds.
ReadTag:
            ' Every path through the body exits the sub, so only the first matching row is ever
            ' used.
            Do While Dts.Read
                ' Appending "" before Val turns a DBNull into 0 instead of raising an error.
                TxtRate.Text = Val(Dts("RateId") & "")
                Pro = Val(Dts("Procode") & "")
                Sub1 = Val(Dts("Subcode") & "")
                TxtTotPcs.Text = Val(Dts("Pieces") & "")
                TxtGrsWt.Text = Val(Dts("GrsWeight") & "")
                CmbProduct = FillComboBox1(CmbProduct, "Select ProName Name, Procode Code from Product where Procode=" & Pro, MainCon, "", 1)
                If CmbProduct.Items.Count > 0 Then CmbProduct.Text = CmbProduct.Items(0)
                CmbSubProduct = FillComboBox1(CmbSubProduct, "Select SubProName Name, Subcode Code from SubProduct where Subcode=" & Sub1, MainCon, "", 1)
                If CmbSubProduct.Items.Count > 0 Then CmbSubProduct.Text = CmbSubProduct.Items(0)
                ' Dts now points at the product reader, and the item is accepted only if its
                ' product is flagged Metal='Y'. A non-tagged row without a matching SubProduct has
                ' a null ProCode, which becomes 0 and fails here.
                Dts = SKDATA("Select * from Product where Metal='Y' and procode=" & Pro, MainCon)
                If Not Dts.Read Then
                    TxtPieces.Text = ""
                    TxtGrsWt.Text = ""
                    TxtTotPcs.Text = ""
                    MsgBox("Invalid Product")
                    TxtTagNo.Focus()
                    Exit Sub
                End If
                ' The photo file is named after the tag; for tag A12 the code checks
                ' TxtPictPath\A12.Jpg, and Dir returns "" when that file is absent.
                SavFileName = Trim(TxtTagNo.Text) & ".Jpg"
                If Not Trim(SavFileName) = "" Then
                    PictCnt = Not Dir(Trim(TxtPictPath.Text) & "\" & Trim(SavFileName), FileAttribute.Normal) = ""
                    If PictCnt = True Then
                        PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(SavFileName))
                    Else
                        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
                TxtPieces.Focus()
                Exit Sub
            Loop
            ' Tmpi is 0 only on the first empty result, so the non-tagged query runs at most once.
            If Tmpi = 0 Then
                StrNonTag = "Y"
                Tmpi = Tmpi + 1
                ' NonTaged rows are signed by RecIss: 'R' rows add and all others subtract, and
                ' rows marked De='Y' are skipped. Pieces, gross weight and net weight are totalled
                ' per tag, and RateID comes from a receipt with a nonzero rate. The final TagId
                ' filter keeps the tag only when net pieces are above 0; for example, 10 received
                ' and 4 issued leaves 6 and the row is returned, while 5 and 5 returns nothing.
                Dts = SKDATA("Select (Select sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' group by TagId) Pieces,(Select Top 1 RateID from " & TRANDB & ".Dbo.NonTaged T where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(RateID,0)<>0 and RecIss='R' and isnull(T.De,'')<>'Y') RateID,(Select sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' group by TagId) GrsWeight,(Select sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' group by TagId) NetWeight,S.SubProName,S.ProCode,T.SubCode from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' and TagId=(Select TagId from " & TRANDB & ".Dbo.NonTaged T left Outer Join " & MAINDB & ".Dbo.SubProduct S on S.Subcode=T.Subcode where T.tagid='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' and isnull(T.De,'')<>'Y' group by TagId having sum(Case when RecIss='R' then t.Pieces else -t.Pieces end)>0)", TranCon)
                ' Tmpi is now 1, so a second empty result reaches the "Invalid Gift Product"
                ' message instead of looping again.
                GoTo ReadTag
            Else
                MsgBox("Invalid Gift Product")
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Dim DtR As SqlDataReader = Nothing
            If Not Trim(TxtBillNo.Text) = "" Then
                ' Only the text after the first backtick is the bill number. For "12`B0045", InStr
                ' gives 3 and Mid from 4 gives "B0045"; with no backtick InStr is 0 and the whole
                ' text is used.
                DtR = SKDATA("Select * from ComplementTrans where isnull(SavNo,'')='" & Replace(Trim(Mid(Trim(TxtBillNo.Text), InStr(Trim(TxtBillNo.Text), "`") + 1)), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                If DtR.Read Then
                    ' The message shows the part before the backtick, which is "12" in the example
                    ' above, or the whole text when there is no backtick.
                    MsgBox("Complement Already Issue in this BillNo " & Trim(Mid(Trim(TxtBillNo.Text), 1, If(InStr(Trim(TxtBillNo.Text), "`") > 0, InStr(Trim(TxtBillNo.Text), "`") - 1, Len(Trim(TxtBillNo.Text))))) & " at IssueNo " & Val(DtR("RecIssNo") & "") & " on " & Format(DtR("TranDate"), "dd/MMM/yyyy"))
                    Exit Sub
                End If
                DtR = SKDATA("Select * from Sales where isnull(Billno,'')='" & Replace(Trim(Mid(Trim(TxtBillNo.Text), InStr(Trim(TxtBillNo.Text), "`") + 1)), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                If DtR.Read Then
                    ' A null or non-numeric customer code becomes 0 and is rejected below.
                    TxtCusCode.Text = Val(DtR("tCuscode") & "")
                    If Val(TxtCusCode.Text) = 0 Then
                        MsgBox("Invalid Customer")
                        Exit Sub
                    Else
                        ' E1 is passed through, and the customer handler acts only when its
                        ' KeyCode is Enter.
                        TxtCusCode_KeyDown(TxtCusCode, E1)
                    End If
                Else
                    MsgBox("Invalid Bill")
                    Exit Sub
                End If
            Else
                ' A blank bill is accepted only after the user confirms; No is the default button.
                If MsgBox("Invalid Bill. Are You Allow", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Mohan") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' This point is reached only after a bill has passed the check or a blank bill has
            ' been confirmed.
            SaveTran()
        End If
    End Sub

    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTagNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged
    End Sub

    ''' <summary>
    ''' Enter handlers pass 1 to BackColorSk and Leave handlers pass 0.
    ''' </summary>
    Private Sub TxtWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the weight box reuses the rate box's Enter handling with the same key
            ' arguments.
            TxtRate_KeyDown(TxtRate, e)
        End If
    End Sub

    Private Sub TxtWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged
    End Sub

    Private Sub TxtBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim DtR As SqlDataReader = Nothing
            If Not Trim(TxtBillNo.Text) = "" Then
                ' This is the same bill check as the Escape branch in the tag box, but it moves
                ' focus to the tag box instead of saving.
                DtR = SKDATA("Select * from ComplementTrans where isnull(SavNo,'')='" & Replace(Trim(Mid(Trim(TxtBillNo.Text), InStr(Trim(TxtBillNo.Text), "`") + 1)), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                If DtR.Read Then
                    MsgBox("Complement Already Issue in this BillNo " & Trim(Mid(Trim(TxtBillNo.Text), 1, If(InStr(Trim(TxtBillNo.Text), "`") > 0, InStr(Trim(TxtBillNo.Text), "`") - 1, Len(Trim(TxtBillNo.Text))))) & " at IssueNo " & Val(DtR("RecIssNo") & "") & " on " & Format(DtR("TranDate"), "dd/MMM/yyyy"))
                    Exit Sub
                End If
                DtR = SKDATA("Select * from Sales where isnull(Billno,'')='" & Replace(Trim(Mid(Trim(TxtBillNo.Text), InStr(Trim(TxtBillNo.Text), "`") + 1)), "'", "''") & "' and isnull(de,'')<>'Y' ", TranCon)
                If DtR.Read Then
                    TxtCusCode.Text = Val(DtR("tCuscode") & "")
                    If Val(TxtCusCode.Text) = 0 Then
                        MsgBox("Invalid Customer")
                        Exit Sub
                    Else
                        TxtCusCode_KeyDown(TxtCusCode, E1)
                        TxtTagNo.Focus()
                    End If
                Else
                    MsgBox("Invalid Bill")
                    Exit Sub
                End If
            Else
                If MsgBox("Invalid Bill. Are You Allow", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Mohan") = MsgBoxResult.No Then
                    Exit Sub
                End If
                TxtTagNo.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists the non-deleted sales for the selected receipt date whose bill has no
            ' complement issue yet, with RecIssNo as the display name and BillNo as the code.
            TxtBillNo = FillComboBox(TxtBillNo, "Select distinct RecIssNo Name,BillNo Code from Sales where RDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' and billno not in(select distinct SavNo from ComplementTrans where isnull(de,'')<>'Y') ", TranCon, "")
        End If
    End Sub

    Private Sub TxtBillNoLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCusCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim S As String = ""
        If e.KeyCode = Keys.Enter Then
            Dim Dts As SqlDataReader
            ' Val returns 0 for a non-numeric code, so that lookup finds no customer.
            Dts = SKDATA("Select * from customer where CusCode=" & Val(Trim(TxtCusCode.Text)) & " and isnull(de,'')<>'Y'", MainCon)
            If Dts.Read Then
                TxtCell.Text = Trim(Dts("Cell") & "")
                ' The salutation is followed by a dot and placed before the name; it is left out
                ' when blank.
                TxtNames.Text = (IIf(Trim(Dts("Salutation") & "") = "", "", Trim(Dts("Salutation") & "") & ".")) & Trim(Dts("CusName") & "")
                Dim LstAdd As ListBox = LstAddress
                LstAdd.Items.Clear()
                S = ""
                ' Each address part is added only when it is non-blank, so the list never holds
                ' empty lines.
                S = Trim(Dts("Sof") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                ' The door number is joined to Add1, so "12" and "Main Road" give "12, Main Road";
                ' a blank door number leaves Add1 alone.
                S = Trim(Dts("DoorNo") & "")
                If Not Trim(S) = "" Then S = S & ", "
                S = S & Trim(Dts("Add1") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                S = Trim(Dts("Add2") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                S = Trim(Dts("Add3") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                S = Trim(Dts("Area") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                ' If both city and pincode are blank, the single space trims to blank and the line
                ' is skipped.
                S = Trim(Dts("City") & "") & " " & Trim(Dts("Pincode") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                S = Trim(Dts("Phone") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                S = Trim(Dts("Cell") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                S = Trim(Dts("Email") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                S = Trim(Dts("TinNo") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                S = Trim(Dts("PanNo") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                S = Trim(Dts("GstNos") & "")
                If Not Trim(S) = "" Then LstAdd.Items.Add(S)
                ' The reader is closed only when a customer row was found.
                Dts.Close()
                LstAdd = Nothing
            Else
                MsgBox("Invalid Customer")
            End If
        End If
    End Sub

    Private Sub TxtCusCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtBillNo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TxtBillNo.SelectedIndexChanged

    End Sub
End Class
