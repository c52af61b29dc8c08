' Form code for a smith order receipt screen that picks a party and lists that smith's open jewel
' orders. Pressing Enter in the party combo either searches parties by seal text or, once a party
' with a backtick-separated code is chosen, totals its opening and purchase balances into the
' amount and weight boxes. FillProduct then reads the same code from the party combo to load the
' smith's orders into a popup grid. The sub-name box hands Enter and Down keys to that grid.
Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports System.Data.OleDb
Imports System.Drawing.SystemIcons
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu
Imports System.Drawing.Printing

Partial Public Class FrmOrderSmithReceipt
    Inherits System.Windows.Forms.Form

#Region " Order "


    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim JobNo As String = ""
            Dim Mi As Double, JobNoData As String

            JobNo = ""
            ' Text without a backtick is treated as a search term; text with one is a chosen entry
            ' whose numeric customer code follows the backtick, e.g. "NAME`123" gives code 123
            ' through Val(Mid(...)).
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                JobNoData = Trim(CmbParty.Text)
                If Trim(CmbParty.Text) <> "" Then
                    ' First tries an exact seal match; apostrophes are doubled so the typed text
                    ' stays inside the SQL string literal.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbParty.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        ' With a single match the handler re-enters itself using that entry as the
                        ' text, so it is handled as a chosen party if the entry carries the
                        ' backtick code.
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        ' Several matches open the combo's drop-down so the user can pick one.
                        SendKeys.Send("{F4}")
                        Exit Sub
                    ElseIf UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(JobNoData, "'", "''") & "%' Order By B.CusName", TranCon, "", 1)
                    Else
                        ' Otherwise the fallback is a prefix search on the seal, so typing "AB"
                        ' also matches "ABC".
                        CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(JobNoData, "'", "''") & "%' Order By Name", TranCon, "", 1)
                    End If
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    Else
                        ' No prefix match either: the handler stops and focus stays in the party
                        ' combo.
                        Exit Sub
                    End If
                Else
                    ' An empty party box skips ahead to the order number.
                    TxtOrderNo.Focus()
                End If
            Else

                ' Both boxes are cleared first, so a party with no rows shows blanks rather than
                ' the previous party's totals.
                TxtOpAmt.Text = ""
                TxtOpWeight.Text = ""
                ' Opening balance for the party in project 4: receipts (R) count as positive and
                ' every other RecIss value as negative, for both amount and pure weight.
                MainForm.StrSql = New SqlClient.SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader()
                If MainForm.RSS.Read Then
                    If MainForm.RSS.Item("Weight") IsNot DBNull.Value Then
                        TxtOpWeight.Text = Format(MainForm.RSS.Item("Weight"), "0.000")
                    End If
                    If MainForm.RSS.Item("Amount") IsNot DBNull.Value Then
                        TxtOpAmt.Text = Format(MainForm.RSS.Item("Amount"), "0.00")
                    End If
                End If

                ' Mi is 1, so dividing by it changes nothing and the issue weights are only
                ' rounded to three places, e.g. an issue of 2.34567 adds -2.346.
                Mi = 1
                ' Purchase movements are signed by conversion type: blank and WC amounts count
                ' receipts as positive, WR amounts count issues as positive, and other types add
                ' no amount; weight counts only WC, WR and CW rows, receipts positive and issues
                ' negative.
                MainForm.StrSql = New SqlClient.SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Mi) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Mi) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Mi) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y' ", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader()
                If MainForm.RSS.Read Then
                    If MainForm.RSS.Item("Weight") IsNot DBNull.Value Then
                        ' Purchase totals are added to the opening figures already shown, e.g.
                        ' opening 10.500 plus purchases -2.250 gives 8.250.
                        TxtOpWeight.Text = Format(Val(TxtOpWeight.Text) + Val(Format(MainForm.RSS.Item("Weight"), "0.000")), "0.000")
                    End If
                    If MainForm.RSS.Item("Amount") IsNot DBNull.Value Then
                        TxtOpAmt.Text = Format(Val(TxtOpAmt.Text) + Val(Format(MainForm.RSS.Item("Amount"), "0.00")), "0.00")
                    End If
                End If

                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader()
                MainForm.RSS.Close()
                ' After the balances are loaded, input moves on to the staff name.
                TxtStaffName.Focus()

            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists every undeleted party whose Metals value is one of G, S, P, O or D, without
            ' any search text.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('G','S','P','O','D') Order By B.CusName", TranCon, "", 1)
        End If
    End Sub


    ''' <summary>
    ''' Sets the colour through late binding, so any control with a BackColor property can be
    ''' passed: pattern 1 is aqua, 2 is a light orange, and any other value is white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = System.Drawing.Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        ' Leaving the party combo always returns it to white (pattern 0).
        BackColorSk(sender, 0)
    End Sub
#End Region

#Region "Gridtransfer"


    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is forwarded to the product grid's own key handler, but only while that popup
            ' grid is showing.
            If MsfSaProduct.Visible Then MsfSaProduct_KeyDown(MsfSaProduct, e)
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible Then
                MsfSaProduct.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills and shows the order popup only when the order grid's current column is 1; an empty
    ''' OrderNo lists orders by the smith in the party combo, otherwise the order with that
    ''' RecIssNo.
    ''' </summary>
    Private Sub FillProduct(ByVal OrderNo As String)


        If MsfSA.Col = 1 Then
            With MsfSaProduct
                Dim TRow As Integer = 0
                TRow = MsfSA.Row
                ' Row 0 is treated as row 1, so the popup never sits above the first data row;
                ' e.g. row 3 gives Top = 3 * 19 + 157 = 214.
                If TRow = 0 Then TRow = 1
                .Top = (TRow * 19) + 157
                .Width = 1200
                .Height = 225
                .Left = 15
                .Visible = True
                Dim GoldCon As SqlClient.SqlConnection
                Dim GoldAdp As SqlClient.SqlDataAdapter
                Dim GoldDs As DataSet
                GoldCon = New SqlClient.SqlConnection
                GoldCon.ConnectionString = TranStr
                GoldCon.Open()
                Dim GoldSql As String = ""
                ' Where the tag gross weight is non-zero it replaces both Weight and NetWeight;
                ' DustWt is always 0 and SNo/Sele are blank placeholders for the grid.
                GoldSql = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) OrderDate,OrderNo,RecIssno BillNo,StoneLine,(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description,SubCode,Pieces,(Case when isnull(TagGrsWeight,0)<>0 then TagGrsWeight else Weight end) Weight,0 DustWt,(Case when isnull(TagGrsWeight,0)<>0 then TagGrsWeight else NetWeight end) NetWeight,Remarks Work,convert(varchar,DueDate,103) DueDates,DueDate,(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category,Metal,Procode,RefNo,YearControl,Branch,RDate,SmithCode,(SElect top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=d.SmithCode) SmithName From JewelOrder D "
                ' Only undeleted orders whose number starts with JO are listed.
                GoldSql = GoldSql & " where isnull(OrderNo,'') Like 'JO%' and  isnull(de,'')<>'Y' "
                If (Trim(OrderNo) = "") Then
                    GoldSql = GoldSql & " and SmithCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ""
                Else
                    GoldSql = GoldSql & "  and RecIssNo=" & Val(OrderNo) & " "
                End If
                ' Keeps orders already issued (SIDate or SIDateRe set) but not yet received back
                ' (SRDate empty).
                GoldSql = GoldSql & " and isnull(SRDate,'')='' and (isnull(SIDate,'')<>'' or isnull(SIDateRe,'')<>'') "
                GoldSql = GoldSql & " order by RDate,RecIssNo"
                GoldAdp = New SqlClient.SqlDataAdapter(GoldSql, GoldCon)
                GoldDs = New DataSet
                ' The connection is disposed in Finally, so it is released even when Fill throws.
                Try
                    GoldAdp.Fill(GoldDs, "SKSalProduct" & Node_ID)
                Finally
                    GoldCon.Dispose()
                End Try

                ' Clearing DataSource first makes the grid rebuild its columns from the new table
                ' rather than keep the previous layout.
                .DataSource = Nothing
                .DataSource = GoldDs.Tables("SKSalProduct" & Node_ID)
                ' Widths and visibility are set by column position, so adding or reordering
                ' columns in the SELECT changes which fields appear.
                .Cols(0).Width = 40
                .Cols(1).Width = 40
                .Cols(2).Width = 75
                .Cols(3).Visible = False
                .Cols(4).Width = 100
                .Cols(5).Visible = False
                .Cols(6).Width = 75
                .Cols(7).Width = 250
                .Cols(8).Visible = False
                .Cols(9).Width = 75
                .Cols(10).Width = 75
                .Cols(11).Width = 75
                .Cols(12).Width = 75
                .Cols(13).Width = 200
                .Cols(14).Width = 75
                .Refresh()
                Dim I As Integer = 0
                ' Every column from index 15 onward is hidden; these hold the codes and dates kept
                ' for later use.
                For I = 15 To .Cols.Count - 1
                    .Cols(I).Visible = False
                Next
                For I = 1 To .Rows.Count - 1
                    ' Numbers the data rows 1, 2, 3 ... in column 0, starting below the header
                    ' row.
                    .SetData(I, 0, I)
                Next
                CboSASubName.Focus()
            End With
        ElseIf MsfSA.Col = 88 Then

        End If
    End Sub




#End Region

    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress


    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged

    End Sub
End Class
