' Handles party selection and the pending-repair picker grid on the smith repair receipt form.
' Pressing Enter in the party combo either searches parties by DealerSeal and refills the combo,
' or, once the text carries a backtick and a customer code, totals that party's opening balance
' and DPurchase figures into the opening amount and weight boxes. FillProduct places MsfSaProduct
' under the current MsfSA row, loads issued but not yet received JR orders, and gives focus to
' CboSASubName, whose Enter and Down keys pass on to the grid. Queries share MainForm.StrSql and
' MainForm.RSS, and each connection is closed if open and then reopened before use.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Windows.Forms.SendKeys

Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The combo text plays two roles: without a backtick it is DealerSeal search text, and with
    ''' one the customer code follows it, e.g. "KUMAR`125" gives Val("125") = 125.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim ADR As String = ""
            ADR = ""
            ' InStr returns 0 when there is no backtick, so this branch handles search text.
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                ' The typed text is kept here because FillComboBox1 replaces CmbParty and its
                ' text.
                Dim tmp As String = Trim(CmbParty.Text)
                If Trim(CmbParty.Text) <> "" Then
                    ' The first pass looks for an exact DealerSeal match, skipping rows where de
                    ' is 'Y'.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbParty.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        ' With a single match, the chosen item's text goes back through this
                        ' handler with E1.
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        ' With several matches, F4 drops the list open so the user picks one.
                        Call System.Windows.Forms.SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                    ' For these company codes the prefix search only returns customers whose
                    ' category is ACCOUNTS and who are not marked deleted in the customer table.
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                        ' A trailing % turns the typed seal into a prefix, e.g. "AB" matches
                        ' "AB12".
                        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(tmp, "'", "''") & "%' Order By B.CusName", TranCon, "", 1)
                    Else
                        CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(tmp, "'", "''") & "%' Order By Name", TranCon, "", 1)
                    End If
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        Call System.Windows.Forms.SendKeys.Send("{F4}")
                    Else
                        ' With no prefix match, the handler stops and focus stays on the combo.
                        Exit Sub
                    End If
                Else
                    ' An empty party moves the user on to the repair number.
                    TxtRepairNo.Focus()
                    Exit Sub
                End If
            Else
                ' The boxes are blanked first, so they stay empty if neither query returns a
                ' value.
                TxtOpAmt.Text = ""
                TxtOpWeight.Text = ""
                ' In OpeningBal, receipts count positive and issues count negative, for project
                ' code 4 only. For example, R 1000 and I 300 give 700.
                MainForm.StrSql = New SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read Then
                    If Not MainForm.RSS("Weight") Is DBNull.Value Then TxtOpWeight.Text = Format(MainForm.RSS!Weight, "0.000")
                    If Not MainForm.RSS("Amount") Is DBNull.Value Then TxtOpAmt.Text = Format(MainForm.RSS!Amount, "0.00")
                End If
                ' CompSt is fixed at 1, so dividing issue weights by it only rounds them to three
                ' decimals.
                Dim CompSt As Double
                CompSt = 1
                MainForm.StrSql = New SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(CompSt) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(CompSt) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(CompSt) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y' ", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read Then
                    ' DPurchase totals are added to the OpeningBal figures, e.g. 10.500 + (-2.250)
                    ' = 8.250.
                    If Not MainForm.RSS("Weight") Is DBNull.Value Then TxtOpWeight.Text = Format(Val(TxtOpWeight.Text) + Val(Format(MainForm.RSS!Weight, "0.000")), "0.000")
                    If Not MainForm.RSS("Amount") Is DBNull.Value Then TxtOpAmt.Text = Format(Val(TxtOpAmt.Text) + Val(Format(MainForm.RSS!Amount, "0.00")), "0.00")
                End If
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                MainForm.RSS.Close()
                ' The customer reader is closed without reading any field, and focus moves to the
                ' staff name.
                TxtStaffName.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists every active party dealing in metals G, S, P, O or D, narrowed to
            ' CboCategory when that is not blank.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  and isnull(A.Metals,'') in('G','S','P','O','D')  " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By B.CusName", TranCon, "", 1)
        End If
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any control with a backcolor property works. Pattern 1 gives aqua, 2
    ''' gives a light peach, and any other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = White
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        ' Leaving the party combo resets its highlight to white.
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter passes the same key arguments to the grid's handler, so picking happens
            ' without leaving the combo.
            If MsfSaProduct.Visible Then MsfSaProduct_KeyDown(MsfSaProduct, e)
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible Then MsfSaProduct.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The method does work only when MsfSA is on column 1. The column 88 branch does nothing.
    ''' </summary>
    Private Sub FillProduct(ByVal RepairNo As String)
        If MsfSA.Col = 1 Then
            With MsfSaProduct
                Dim RWCNT As Integer = 0
                RWCNT = MsfSA.Row
                ' Row 0 is treated as row 1, so the grid never sits over the header. Row 3, for
                ' example, gives Top = 3*19+157 = 214.
                If RWCNT = 0 Then RWCNT = 1
                .Top = RWCNT * 19 + 157 : .Width = 1200 : .Height = 225 : .Left = 15
                .Visible = True
            End With
            Dim cn As New SqlConnection
            cn.ConnectionString = TranStr
            cn.Open()
            Dim SqlQuery As String = ""
            SqlQuery = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) RepairDate,OrderNo,RecIssno BillNo,StoneLine,(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description,SubCode,Pieces,(Case when isnull(TagGrsWeight,0)<>0 then TagGrsWeight else Weight end) Weight,0 DustWt,(Case when isnull(TagGrsWeight,0)<>0 then TagGrsWeight else NetWeight end) NetWeight,Remarks Work,convert(varchar,DueDate,103) DueDates,DueDate,(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category,Metal,Procode,RefNo,YearControl,Branch,RDate,SmithCode,(SElect top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=d.SmithCode) SmithName From JewelOrder D "
            SqlQuery = SqlQuery + " where isnull(OrderNo,'') Like 'JR%' and  isnull(de,'')<>'Y' "
            ' A blank repair number lists every pending JR order for the smith in the party combo.
            ' Otherwise only that RecIssNo is listed.
            If Trim(RepairNo) = "" Then
                SqlQuery = SqlQuery + " and SmithCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ""
            Else
                SqlQuery = SqlQuery + "  and RecIssNo=" & Val(RepairNo) & " "
            End If

            ' Pending means issued to the smith (SIDate or SIDateRe set) but not yet received back
            ' (SRDate empty).
            SqlQuery = SqlQuery + " and isnull(SRDate,'')='' and (isnull(SIDate,'')<>'' or isnull(SIDateRe,'')<>'') "
            SqlQuery = SqlQuery + " order by RDate,RecIssNo"
            Dim Rs As New SqlDataAdapter(SqlQuery, cn)
            Dim DsRs As New DataSet
            ' The table name carries Node_ID, and the same name is used to read the table back.
            Rs.Fill(DsRs, "SKSalProduct" & Node_ID)
            cn.Close()
            ' The grid is unbound first, so the new table replaces the old columns instead of
            ' merging with them.
            MsfSaProduct.DataSource = Nothing
            MsfSaProduct.DataSource = DsRs.Tables("SKSalProduct" & Node_ID)
            With MsfSaProduct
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

            End With
            Dim i As Integer = 0
            ' Columns from 15 onward are hidden but stay in the bound table.
            For i = 15 To MsfSaProduct.Cols.Count - 1
                MsfSaProduct.Cols(i).Visible = False
            Next
            For i = 1 To MsfSaProduct.Rows.Count - 1
                ' Column 0 numbers the data rows from 1, below header row 0.
                MsfSaProduct(i, 0) = i
            Next
            ' Focus goes to CboSASubName so its Enter and Down keys can drive the grid.
            CboSASubName.Focus()
        ElseIf MsfSA.Col = 88 Then
        End If
    End Sub
    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress

    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged

    End Sub
End Class
