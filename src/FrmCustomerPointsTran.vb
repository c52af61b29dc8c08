' On Enter the customer is found by ID or mobile in the main database. Their CustomerPoints rows
' are then read from the transaction database in RDate and RecIssNo order. Each row is listed with
' a running balance, followed by a TOTAL row and the balance label. The form only reads, and it
' changes no data.
Imports System.Data.SqlClient
''' <summary>
''' Points transaction (MnuPointsTransaction): a customer's points in CustomerPoints as the sales
''' bill keeps them, earned (RecIss R) and used (I) bill by bill, with the running balance that the
''' bill's privilege lookup shows.
''' </summary>
Public Class FrmCustomerPointsTran

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>Enter: the customer by ID or mobile, and their points.</summary>
    Private Sub TxtCusID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' Keeping only the header row means a failed lookup shows an empty grid, not the previous
        ' customer's points.
        LblCustomer.Text = "" : LblBalance.Text = "" : Msf.Rows.Count = 1
        Dim Da As New SqlDataAdapter("select top 1 CusCode,CusName,Cell from Customer where isnull(de,'')<>'Y' and (Oper_ShName=@ID or Cell=@ID) order by CusCode", MainStr)
        Da.SelectCommand.Parameters.AddWithValue("@ID", Trim(TxtCusID.Text))
        Dim Cus As New DataTable
        Da.Fill(Cus)
        If Cus.Rows.Count = 0 Then MsgBox("Invalid Customer ID") : Exit Sub
        LblCustomer.Text = Cus.Rows(0)("CusName") & "  " & Cus.Rows(0)("Cell")
        Da = New SqlDataAdapter("select RDate,BillNo,RecIss,Amount from CustomerPoints where isnull(de,'')<>'Y' and CusCode=@CusCode order by RDate,RecIssNo", TranStr)
        Da.SelectCommand.Parameters.AddWithValue("@CusCode", Cus.Rows(0)("CusCode"))
        Dim Points As New DataTable
        Da.Fill(Points)
        ' Both totals start at 0. A customer with no points rows gets only a TOTAL row of 0.00.
        Dim Earned, Used As Double
        With Msf
            .Cols.Count = 5 : .Rows.Count = 1
            .Item(0, 0) = "Date" : .Item(0, 1) = "Bill No" : .Item(0, 2) = "Earned" : .Item(0, 3) = "Used" : .Item(0, 4) = "Balance"
            For Each P As DataRow In Points.Rows
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Format(P("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 1) = P("BillNo") & ""
                ' Any RecIss other than R, a blank one included, counts as used.
                If UCase(Trim(P("RecIss") & "")) = "R" Then
                    .Item(.Row, 2) = Format(Val(P("Amount") & ""), "0.00") : Earned += Val(P("Amount") & "")
                Else
                    .Item(.Row, 3) = Format(Val(P("Amount") & ""), "0.00") : Used += Val(P("Amount") & "")
                End If
                ' For example, 100 earned and then 30 used shows balances of 100.00 and then
                ' 70.00.
                .Item(.Row, 4) = Format(Earned - Used, "0.00")
            Next
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 1) = "TOTAL"
            .Item(.Rows.Count - 1, 2) = Format(Earned, "0.00") : .Item(.Rows.Count - 1, 3) = Format(Used, "0.00") : .Item(.Rows.Count - 1, 4) = Format(Earned - Used, "0.00")
        End With
        LblBalance.Text = "Balance Points " & Format(Earned - Used, "0.00")
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmCustomerPointsTran_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
End Class
