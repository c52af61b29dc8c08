' Totals the bills listed in the Msf grid and deletes the ones marked for removal. Calc walks
' every data row, adds its amounts and weights into per-metal arrays, and passes each total with
' its marked share to ShowTotals, which fills three text boxes. DATACheck reports whether any row
' is marked. DATADELETE finds the branch's server and company code in the Branch table and builds
' a connection to its transaction database. It then deletes each marked bill once, all inside one
' transaction.
Imports System.Data.SqlClient
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is an Object, so backcolor is set by late binding at run time. Pattern 1 gives aqua, and
    ''' any other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Totals of the listed bills: sales and purchase amounts in all, for gold (Metal G), silver
    ''' (S) and the other metals, gold and silver weights, and cash; each as the total, the part
    ''' marked for deletion (Allow = Y) and the balance left.
    ''' </summary>
    Private Sub Calc()
        ' 0 = all, 1 = gold, 2 = silver, 3 = others; amounts and weights of sales and purchase.
        Dim Sal(3), Pur(3), SalWt(3), PurWt(3), SelSal(3), SelPur(3), SelSalWt(3), SelPurWt(3) As Double
        Dim Cash As Double = 0, SelCash As Double = 0
        Dim i As Integer
        With Msf
            ' Row 0 is the header row, so data starts at row 1.
            For i = 1 To .Rows.Count - 1
                Dim m As Integer
                ' The code is trimmed and uppercased first. A blank or unknown metal counts under
                ' others (3).
                Select Case UCase(Trim(.Item(i, "Metal") & ""))
                    Case "G" : m = 1
                    Case "S" : m = 2
                    Case Else : m = 3
                End Select
                Dim Sel As Boolean = UCase(Trim(.Item(i, "Allow") & "")) = "Y"
                ' Each row is added twice, to slot 0 and to its metal slot, so slot 0 is the sum
                ' of slots 1 to 3. For example, a gold row with Sales 500 adds 500 to both Sal(0)
                ' and Sal(1).
                For Each k As Integer In New Integer() {0, m}
                    Sal(k) += Val(.Item(i, "Sales") & "") : Pur(k) += Val(.Item(i, "Purchase") & "")
                    SalWt(k) += Val(.Item(i, "Sal_Wt") & "") : PurWt(k) += Val(.Item(i, "Pur_Wt") & "")
                    If Sel Then
                        SelSal(k) += Val(.Item(i, "Sales") & "") : SelPur(k) += Val(.Item(i, "Purchase") & "")
                        SelSalWt(k) += Val(.Item(i, "Sal_Wt") & "") : SelPurWt(k) += Val(.Item(i, "Pur_Wt") & "")
                    End If
                Next
                ' Cash is summed outside the inner loop, so each row counts once and is not split
                ' by metal.
                Cash += Val(.Item(i, "Cash") & "")
                If Sel Then SelCash += Val(.Item(i, "Cash") & "")
            Next
        End With
        ShowTotals(TxtTotSales, TxtTotSeleSales, TxtTotBalSales, Sal(0), SelSal(0), "0.00")
        ShowTotals(TxtTotPurChase, TxtTotSelePurchase, TxtTotBalPurchase, Pur(0), SelPur(0), "0.00")
        ShowTotals(TxtTotSalesG, TxtTotSeleSalesG, TxtTotBalSalesG, Sal(1), SelSal(1), "0.00")
        ShowTotals(TxtTotPurChaseG, TxtTotSelePurchaseG, TxtTotBalPurchaseG, Pur(1), SelPur(1), "0.00")
        ShowTotals(TxtTotSalesS, TxtTotSeleSalesS, TxtTotBalSalesS, Sal(2), SelSal(2), "0.00")
        ShowTotals(TxtTotPurChaseS, TxtTotSelePurchaseS, TxtTotBalPurchaseS, Pur(2), SelPur(2), "0.00")
        ShowTotals(TxtTotSalesO, TxtTotSeleSalesO, TxtTotBalSalesO, Sal(3), SelSal(3), "0.00")
        ShowTotals(TxtTotPurChaseO, TxtTotSelePurchaseO, TxtTotBalPurchaseO, Pur(3), SelPur(3), "0.00")
        ' The weight boxes use only the gold and silver slots, shown to three decimals.
        ShowTotals(TxtTotSalesGWt, TxtTotSeleSalesGWt, TxtTotBalSalesGWt, SalWt(1), SelSalWt(1), "0.000")
        ShowTotals(TxtTotPurChaseGWt, TxtTotSelePurchaseGWt, TxtTotBalPurchaseGWt, PurWt(1), SelPurWt(1), "0.000")
        ShowTotals(TxtTotSalesSWt, TxtTotSeleSalesSWt, TxtTotBalSalesSWt, SalWt(2), SelSalWt(2), "0.000")
        ShowTotals(TxtTotPurChaseSWt, TxtTotSelePurchaseSWt, TxtTotBalPurchaseSWt, PurWt(2), SelPurWt(2), "0.000")
        ShowTotals(TxtTotCash, TxtTotSeleCash, TxtTotBalCash, Cash, SelCash, "0.00")
    End Sub

    Private Sub ShowTotals(ByVal TotBox As TextBox, ByVal SelBox As TextBox, ByVal BalBox As TextBox, ByVal Tot As Double, ByVal Sel As Double, ByVal Fmt As String)
        TotBox.Text = Format(Tot, Fmt)
        SelBox.Text = Format(Sel, Fmt)
        ' The balance is the total minus the marked part. For example, a total of 1200 with 450
        ' marked shows 750.
        BalBox.Text = Format(Tot - Sel, Fmt)
    End Sub

    ''' <summary>True when at least one listed bill is marked (Allow = Y) for deletion.</summary>
    Private Function DATACheck() As Boolean
        Dim i As Integer
        With Msf
            For i = 1 To .Rows.Count - 1
                ' This returns at the first marked row. An empty grid or one with nothing marked
                ' falls through to the message.
                If UCase(Trim(.Item(i, "Allow") & "")) = "Y" Then Return True
            Next
        End With
        MsgBox("No Bill Selected")
        Return False
    End Function

    ''' <summary>
    ''' Deletes the marked bills from the branch's transaction database (the one CmdView lists
    ''' them from): their Sales lines and the Collection and OutStanding rows of the same bill, in
    ''' one transaction.
    ''' </summary>
    Private Sub DATADELETE()
        Dim CompCode As String = "", ServerName As String = ""
        ' The branch code is the text after the backtick in the combo, sent as a parameter. Text
        ' with no number gives 0.
        Dim rs As SqlDataReader = conset.SKReader("Select * from .dbo.Branch with (nolock) where BranchCode=@Branch", conset.MainCon, "@Branch", Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
        ' When no branch row matches, CompCode stays empty and the check below exits before any
        ' connection is made.
        If rs.Read Then CompCode = Trim(rs("CompCode") & "") : ServerName = Trim(rs("ServerName") & "")
        rs.Close()
        If Trim(CompCode) = "" Then MsgBox("Transaction DataBase Not Found", MsgBoxStyle.OkOnly) : Exit Sub
        ' The server placeholder in the template becomes the branch's server. The main database
        ' name becomes the company code plus characters 6 to 9 of TRANDB.
        Dim SerSQlCon As String = Replace(conset.TmpStrConnectionString, "=!=" & Trim(conset.server), ServerName)
        SerSQlCon = Replace(SerSQlCon, Trim(conset.MAINDB), Trim(CompCode & Mid(Trim(conset.TRANDB), 6, 4)))
        Dim Con As New SqlConnection(SerSQlCon)
        Dim Tr As SqlTransaction = Nothing
        Try
            Con.Open()
            Tr = Con.BeginTransaction()
            ' One command bound to the transaction serves every delete.
            Dim Cmd As New SqlCommand("", Con, Tr)
            Dim Done As New List(Of String)
            Dim i As Integer
            With Msf
                For i = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(i, "Allow") & "")) <> "Y" Then Continue For
                    ' Several grid lines of one bill share this key. Once the first has deleted
                    ' every matching row, the rest are skipped.
                    Dim Key As String = Trim(.Item(i, "BillNo") & "") & "|" & Val(.Item(i, "RefNo") & "") & "|" & Val(.Item(i, "RecIssNo") & "") & "|" & Trim(.Item(i, "YearControl") & "")
                    If Done.Contains(Key) Then Continue For
                    Done.Add(Key)
                    ' The parameters are cleared so the reused command does not collect
                    ' duplicates.
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@BillNo", Trim(.Item(i, "BillNo") & ""))
                    Cmd.Parameters.AddWithValue("@RefNo", Val(.Item(i, "RefNo") & ""))
                    Cmd.Parameters.AddWithValue("@RecIssNo", Val(.Item(i, "RecIssNo") & ""))
                    Cmd.Parameters.AddWithValue("@YearControl", Trim(.Item(i, "YearControl") & ""))
                    Cmd.Parameters.AddWithValue("@Branch", Val(.Item(i, "Branch") & ""))
                    For Each Table As String In New String() {"Sales", "Collection", "OutStanding"}
                        ' isnull maps a NULL YearControl to an empty string, so it matches a blank
                        ' grid value.
                        Cmd.CommandText = "Delete from " & Table & " where BillNo=@BillNo and RefNo=@RefNo and RecIssNo=@RecIssNo and isnull(YearControl,'')=@YearControl and Branch=@Branch"
                        Cmd.ExecuteNonQuery()
                    Next
                Next
            End With
            ' Nothing is kept unless every delete succeeds. Any failure rolls back all the bills.
            Tr.Commit()
            MsgBox("Deleted")
        Catch ex As Exception
            ' Tr is still Nothing when Open or BeginTransaction failed, so there is nothing to
            ' roll back.
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
        Finally
            ' The connection is closed on both success and failure.
            Con.Close()
        End Try
    End Sub
End Class
