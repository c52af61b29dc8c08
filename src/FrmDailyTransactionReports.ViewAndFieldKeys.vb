Imports System.Data.SqlClient
Partial Public Class FrmDailyTransactionReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' View: the day's business of the checked branches between the dates: the sales bills
    ''' (Sales, RecIss I; net weight with SALES NET WEIGHT), the purchase bills (DPurchase, RecIss
    ''' R; net weight with PURCHASE NET WEIGHT) and the collections by kind (Collection: cash C,
    ''' card R, cheque Q, chit CH, credit CR; the kind chosen, or all), bill by bill with Details,
    ''' or else one line per kind, and per day with Date Wise; with a total row.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Values As New List(Of Object)
        Dim Branches As String = CheckedIn(Values, "Branch", CboBranch, "", "")
        If Branches = "" Then MsgBox("Invalid Branch") : CboBranch.Focus() : Exit Sub
        If DtpFrDate.Value.Date > DtpToDate.Value.Date Then MsgBox("Invalid Date") : DtpFrDate.Focus() : Exit Sub
        Dim Kinds As String() = {"C", "R", "Q", "CH", "CR"}
        Select Case Trim(CboCollType.Text)
            Case "CASH" : Kinds = {"C"}
            Case "CARD" : Kinds = {"R"}
            Case "CHEQUE" : Kinds = {"Q"}
            Case "CHIT" : Kinds = {"CH"}
            Case "CREDIT" : Kinds = {"CR"}
        End Select
        ' Without chit collections CH goes; CHIT alone then looks for a blank kind.
        If Not ChkChitCollection.Checked Then Kinds = Array.FindAll(Kinds, Function(K) K <> "CH")
        If Kinds.Length = 0 Then Kinds = {""}
        Dim Rows As String = "", Where As String = " and D.RDate between @FrDate and @ToDate and D.Branch in(" & Branches & ")"
        If ChkSalesBill.Checked Then Rows = Rows & IIf(Rows = "", "", " union all ") & "select 'SALES' Type,D.RDate,D.BillNo,D.TCusCode CusCode,isnull(D.Pieces,0) Pieces," & IIf(ChkSalesNetWeight.Checked, "isnull(D.NetWeight,0)", "isnull(D.Weight,0)") & " Weight,isnull(D.Amount,0)+isnull(D.Tax,0) Amount from Sales D where isnull(D.de,'')<>'Y' and D.RecIss='I'" & Where
        If ChkPurchaseBill.Checked Then Rows = Rows & IIf(Rows = "", "", " union all ") & "select 'PURCHASE' Type,D.RDate,D.BillNo,D.CusCode,isnull(D.Pieces,0) Pieces," & IIf(ChkPurchaseNetWeight.Checked, "isnull(D.NetWeight,0)", "isnull(D.Weight,0)") & " Weight,isnull(D.Amount,0)+isnull(D.Tax,0) Amount from DPurchase D where isnull(D.de,'')<>'Y' and D.RecIss='R'" & Where
        Rows = Rows & IIf(Rows = "", "", " union all ") & "select 'COLLECTION '+isnull(D.Flag,'') Type,D.RDate,D.BillNo,case when isnull(D.TCusCode,0)=0 then D.CusCode else D.TCusCode end CusCode,0 Pieces,0 Weight,case when D.RecIss='R' then D.Amount else -D.Amount end Amount from Collection D where isnull(D.de,'')<>'Y' and isnull(D.Flag,'') in(" & SKInList(Values, "Kind", Kinds) & ")" & Where
        Dim Sql As String
        If ChkDetails.Checked Then
            Sql = "select X.Type,convert(varchar,X.RDate,103) Dates,X.BillNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=X.CusCode) Party,sum(X.Pieces) Pieces,sum(X.Weight) Weight,sum(X.Amount) Amount from (" & Rows & ") X group by X.Type,X.RDate,X.BillNo,X.CusCode order by X.Type,X.RDate,X.BillNo"
        Else
            Sql = "select X.Type," & IIf(ChkDateWise.Checked, "convert(varchar,X.RDate,103)", "''") & " Dates,count(distinct X.BillNo) Bills,sum(X.Pieces) Pieces,sum(X.Weight) Weight,sum(X.Amount) Amount from (" & Rows & ") X group by X.Type" & IIf(ChkDateWise.Checked, ",X.RDate", "") & " order by X.Type" & IIf(ChkDateWise.Checked, ",X.RDate", "")
        End If
        Dim Table As New DataTable
        Using Con As New SqlConnection(TranStr)
            Dim Da As New SqlDataAdapter(Sql, Con)
            SKParams(Da.SelectCommand, Values.ToArray())
            Da.SelectCommand.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
            Da.SelectCommand.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
            Da.Fill(Table)
        End Using
        If Table.Rows.Count = 0 Then MsgBox("No Records") : Exit Sub
        For Each C As DataColumn In Table.Columns
            C.ReadOnly = False : C.AllowDBNull = True
        Next
        Dim Total As DataRow = Table.NewRow()
        Total("Type") = "TOTAL"
        For Each C As String In New String() {"Pieces", "Weight", "Amount"}
            Dim Sum As Double = 0
            For Each R As DataRow In Table.Rows
                Sum += Val(R(C) & "")
            Next
            Total(C) = Sum
        Next
        Table.Rows.Add(Total)
        Msf.DataSource = Nothing
        Msf.DataSource = Table
        Msf.Focus()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        CboBranch.BackColor = Color.Aqua
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        CboBranch.BackColor = Color.White
    End Sub

    ''' <summary>Enter moves from the branches to the dates and from the To date views.</summary>
    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown, DtpFrDate.KeyDown, DtpToDate.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If sender Is CboBranch Then DtpFrDate.Focus()
        If sender Is DtpFrDate Then DtpToDate.Focus()
        If sender Is DtpToDate Then CmdView_Click(CmdView, e)
    End Sub

    ''' <summary>F4 posts the report to Excel, as its tooltip says.</summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.F4 Then FlexGridToExcelColor(Msf)
    End Sub

    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged, Msf.Click
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        e.Handled = True
    End Sub
End Class
