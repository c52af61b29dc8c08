' Loading the form fills its pick lists and then runs the Add handler to start a blank entry.
' Enter on the party checks it against Customer and reads its weight balance from DPurchase into
' the opening weight. Enter on the sub-product loads its product row into LineProduct, and Enter
' on the weight writes that row and the typed values onto a new Msf line, then clears LineProduct.
' Calc sums the grid's pieces and weight and applies them to the opening weight, and it runs after
' the party is taken and after each line is added.
Imports System.Data.SqlClient

' What the dealer purchase screen calls: its start, the party and line entry
' (a sub-product with its style, size, pieces and weight onto Msf in the columns SAVE and the
' edit view use) and Calc, the totals and the party's weight balance.
Partial Public Class FrmDeaPurchase
    Inherits System.Windows.Forms.Form

    ''' <summary>The product, category, metal and purchase accounts of the sub-product being entered.</summary>
    Private LineProduct() As Object

    Private Sub FrmDeaPurchase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        ' Only this node's cash counters whose Active is not 'N' are listed, and the first one
        ' becomes the default.
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from Branch where isnull(active,'')<>'N' order by BranchCode", MainCon, "")
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        CboRecIss.Items.Clear() : CboRecIss.Items.AddRange(New Object() {"RECEIPT", "ISSUE"}) : CboRecIss.Text = "RECEIPT"
        CboTrantype.Items.Clear()
        ' The Add handler compares the code after the backtick, so any new type must keep the
        ' Name`Code form.
        CboTrantype.Items.AddRange(New Object() {"PURCHASE`PU", "PURCHASE RETURN`PR", "CREDIT NOTE`CN", "SALES`SA", "REPAIR`RE", "APPROVAL`AP", "MANUFACTURING`MF", "BRANCH`BR", "OTHERS`OT"})
        CboTrantype.Text = CboTrantype.Items(0)
        CboTaxType.Items.Clear() : CboTaxType.Items.AddRange(New Object() {"LOCAL GST", "OTHERSTATE", "EXEMPTED"}) : CboTaxType.Text = "LOCAL GST"
        FrameView.Visible = False
        DataProducts.Visible = False
        ' Add runs last, after CboRecIss and CboTrantype hold their defaults, because its
        ' numbering reads both.
        cmdAdd_Click(cmdAdd, SKClick)
    End Sub

    ''' <summary>Enter takes the party and its weight balance (receipts less issues); F1 lists the parties.</summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' As the ornament receipt screen reads its party: through MainForm's command on MainCon,
            ' which SAVE closes before it opens it again.
            MainForm.StrSql = New SqlCommand("select count(*) from Customer where isnull(de,'')<>'Y' and CusCode=@CusCode", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@CusCode", CodePart(CmbParty.Text))
            ' The shared connection is closed first if it is open, so the Open below does not
            ' fail.
            If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            ' A count of 0 means no customer with this code, apart from rows marked de 'Y', and
            ' the entry stops there.
            If Val(MainForm.StrSql.ExecuteScalar() & "") = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            ' Receipts add and issues subtract, so receipts of 10.5 and 2 with an issue of 4 give
            ' 8.500. A party with no rows gets 0 through isnull.
            Dim Cmd As New SqlCommand("select isnull(sum(case when RecIss='R' then Weight else -Weight end),0) from DPurchase where isnull(de,'')<>'Y' and CusCode=@CusCode", New SqlConnection(TranStr))
            Cmd.Parameters.AddWithValue("@CusCode", CodePart(CmbParty.Text))
            Cmd.Connection.Open()
            TxtOpeGWt.Text = Format(Val(Cmd.ExecuteScalar() & ""), "0.000")
            Cmd.Connection.Close()
            ' Calc is run again so the closing weight follows the new opening weight.
            Calc()
            TxtBillNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The query runs on TranCon, so Customer is named through MAINDB. Only parties that
            ' have an account head and are not deleted in either table are listed.
            CmbParty = FillComboBox(CmbParty, "select B.CusName Name,A.CusCode Code from AcHeadMaster A inner join " & MAINDB & ".dbo.Customer B on B.CusCode=A.CusCode where isnull(A.de,'')<>'Y' and isnull(B.de,'')<>'Y' order by B.CusName", TranCon, "")
        End If
    End Sub

    ''' <summary>
    ''' Enter takes the sub-product ("Name`Code", from the list or the search) with its product,
    ''' category, metal and the category's purchase accounts, and lists its styles and sizes.
    ''' </summary>
    Private Sub CmbSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' LineProduct is indexed by column order: 0 name, 1 ProCode, 2 ProName, 3 Category, 4
            ' Metal, 5 MetalType, 6 PurchaseCode, 7 PurTaxCode.
            Dim Cmd As New SqlCommand("select S.SubProName,P.ProCode,P.ProName,isnull(P.Category,''),isnull(P.Metal,''),isnull(P.MetalType,''),isnull(C.PurchaseCode,0),isnull(C.PurTaxCode,0) from SubProduct S inner join Product P on P.ProCode=S.ProCode left join Category C on C.Categorycode=P.Category where S.SubCode=@SubCode", New SqlConnection(MainStr))
            Cmd.Parameters.AddWithValue("@SubCode", CodePart(CmbSubProduct.Text))
            Cmd.Connection.Open()
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            ' It is reset before the read, so a code that matches no row leaves Nothing, and the
            ' check below and the weight handler both test for that.
            LineProduct = Nothing
            If Rd.Read Then
                ' Eight slots, one for each selected column, so GetValues fills them all.
                LineProduct = New Object(7) {}
                Rd.GetValues(LineProduct)
            End If
            Cmd.Connection.Close()
            If LineProduct Is Nothing Then MsgBox("SubProduct Does't Exist") : CmbSubProduct.Focus() : Exit Sub
            ' isnull turns a missing purchase code into 0. In that case the entry stops, and the
            ' message shows the category code.
            If Val(LineProduct(6) & "") = 0 Then MsgBox("Please Purchase Code Create and Fix This Category " & LineProduct(3)) : Exit Sub
            DataProducts.Visible = False
            CboStyle = FillComboBox(CboStyle, "select StyleName Name,StyleCode Code from StyleMaster order by StyleName", MainCon, "")
            CboSize = FillComboBox(CboSize, "select SizeName Name,SizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", MainCon, "")
            CboStyle.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            TxtSearch.Focus()
        End If
    End Sub

    Private Sub CboStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStyle.KeyDown
        If e.KeyCode = Keys.Enter Then CboSize.Focus()
    End Sub

    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = Keys.Enter Then TxtPieces.Focus()
    End Sub

    Private Sub TxtPieces_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPieces.KeyDown
        If e.KeyCode = Keys.Enter Then TxtWeight.Focus()
    End Sub

    ''' <summary>Enter puts the line on Msf and readies the next.</summary>
    Private Sub TxtWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWeight.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If LineProduct Is Nothing Then MsgBox("Please select SubProName") : CmbSubProduct.Focus() : Exit Sub
        ' A line needs pieces or weight, and either one alone is enough.
        If Val(TxtPieces.Text) = 0 And Val(TxtWeight.Text) = 0 Then MsgBox("Invalid Weight") : TxtWeight.Focus() : Exit Sub
        With Msf
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            ' Row 0 is the header, so the row index is also the serial number, starting at 1.
            .Item(.Row, 0) = .Row
            .Item(.Row, 1) = LineProduct(2) : .Item(.Row, 2) = LineProduct(1)
            .Item(.Row, 3) = LineProduct(0) : .Item(.Row, 4) = CodePart(CmbSubProduct.Text)
            ' Appending "`" before Split means text with no backtick still yields its name as
            ' piece 0. So "OVAL`3" gives OVAL and code 3, while "OVAL" gives OVAL and code 0.
            .Item(.Row, 5) = Trim(Split(CboStyle.Text & "`", "`")(0)) : .Item(.Row, 6) = IIf(InStr(CboStyle.Text, "`") > 0, CodePart(CboStyle.Text), 0)
            .Item(.Row, 7) = Trim(Split(CboSize.Text & "`", "`")(0)) : .Item(.Row, 8) = IIf(InStr(CboSize.Text, "`") > 0, CodePart(CboSize.Text), 0)
            .Item(.Row, 9) = Val(TxtPieces.Text) : .Item(.Row, 10) = Format(Val(TxtWeight.Text), "0.000")
            .Item(.Row, 11) = LineProduct(3) : .Item(.Row, 12) = LineProduct(4) : .Item(.Row, 13) = LineProduct(5)
            .Item(.Row, 14) = LineProduct(6) : .Item(.Row, 15) = LineProduct(7)
        End With
        ' Clearing it makes the next line need a fresh Enter on the sub-product.
        LineProduct = Nothing
        Calc()
        cls()
        CmbSubProduct.Text = "" : CboStyle.Text = "" : CboSize.Text = ""
        CmbSubProduct.Focus()
    End Sub

    ''' <summary>The lines' pieces and weight, and the party's balance after them: a receipt adds, an issue takes off.</summary>
    Private Sub Calc()
        Dim Pcs As Double = 0, Wt As Double = 0
        ' The loop starts at 1 to skip the header row.
        For i As Integer = 1 To Msf.Rows.Count - 1
            Pcs = Pcs + Val(Msf.Item(i, 9) & "")
            Wt = Wt + Val(Msf.Item(i, 10) & "")
        Next
        ' Zero totals show as blank, but the current weight below always shows a number such as
        ' 0.000.
        TxtTotalPcs.Text = IIf(Pcs = 0, "", Pcs)
        TxtTotalWt.Text = IIf(Wt = 0, "", Format(Wt, "0.000"))
        TxtCurWt.Text = Format(Wt, "0.000")
        ' An opening weight of 6.500 with lines of 2.000 gives 4.500 for ISSUE and 8.500 for any
        ' other value, RECEIPT included.
        TxtCloWt.Text = Format(Val(TxtOpeGWt.Text) + IIf(Trim(CboRecIss.Text) = "ISSUE", -Wt, Wt), "0.000")
    End Sub
End Class
