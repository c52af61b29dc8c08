' Lets the user choose branches and items in list views and save one incentive for each branch and
' item pair. The branch list is used both by the F1 reload and by Save. Save reads the product
' list or the sub-product list, depending on the product-based checkbox. Save uses its own
' connection and transaction, and it ends by calling FillDatas, so the grid is rebuilt only after
' a commit.
Imports System.Data.SqlClient
Partial Public Class FrmIncentiveMasterS
    Inherits System.Windows.Forms.Form

    ''' <summary>Enter moves on to the incentive type; F1 reloads the branches.</summary>
    Private Sub LstBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            LstBranch = FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' Saves the staff incentive (type and value) for every chosen branch and sub-product, or
    ''' product when the incentive is product based, into IncentiveMaster in one transaction: the
    ''' open incentive of the same branch and item is marked deleted first, and the new rows share
    ''' the next RefNo. The grid is then shown again.
    ''' </summary>
    Private Sub Save()
        Dim ProductBase As Boolean = chkProductBaseIncentive.Checked
        ' The same checkbox later decides whether each code is written as ProCode or SubCode.
        Dim Items As List(Of Integer) = CheckedCodes(IIf(ProductBase, LstProduct, LstSubProduct))
        Dim Branches As List(Of Integer) = CheckedCodes(LstBranch)
        If Items.Count = 0 Then MsgBox("Please Select Any Product") : Exit Sub
        If Branches.Count = 0 Then MsgBox("Invalid Branch") : LstBranch.Focus() : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.DOE") <> MsgBoxResult.Yes Then Exit Sub
        Dim Con As New SqlConnection(MainStr)
        Dim Tr As SqlTransaction = Nothing
        Try
            Con.Open()
            Tr = Con.BeginTransaction()
            ' This is read inside the transaction so every row of this save shares one RefNo. If
            ' the highest RefNo is 41, it gives 42, and an empty table gives 1.
            Dim Cmd As New SqlCommand("select isnull(max(RefNo),0)+1 from IncentiveMaster", Con, Tr)
            Dim RefNo As Integer = CInt(Cmd.ExecuteScalar())
            For Each Code As Integer In Items
                For Each Branch As Integer In Branches
                    ' Cleared on each pass because the insert adds three more parameters to the
                    ' reused command, and adding a name that already exists would make the next
                    ' statement fail.
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@ProCode", IIf(ProductBase, Code, 0))
                    Cmd.Parameters.AddWithValue("@SubCode", IIf(ProductBase, 0, Code))
                    Cmd.Parameters.AddWithValue("@Branch", Branch)
                    Cmd.Parameters.AddWithValue("@DeStaff", Trim(frmSKSUNMAIN.lblusercode.Text))
                    Cmd.Parameters.AddWithValue("@Today", Now.Date)
                    Cmd.Parameters.AddWithValue("@Time", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
                    ' In product-based mode only rows with no sub-product are marked deleted, so
                    ' sub-product incentives under the same product stay open.
                    Cmd.CommandText = "update IncentiveMaster set de='Y',destaff=@DeStaff,dedated=@Today,detime=@Time where isnull(de,'')<>'Y' and Branch=@Branch and " &
                        IIf(ProductBase, "isnull(ProCode,0)=@ProCode and isnull(SubCode,0)=0", "isnull(SubCode,0)=@SubCode")
                    Cmd.ExecuteNonQuery()
                    ' Val keeps only the leading number, so "7.456" gives 7.46 and an empty box
                    ' gives 0.
                    Cmd.Parameters.AddWithValue("@Amount", Math.Round(Val(TxtValue.Text), 2))
                    Cmd.Parameters.AddWithValue("@IncType", Trim(CboType.Text))
                    Cmd.Parameters.AddWithValue("@RefNo", RefNo)
                    Cmd.CommandText = "insert into IncentiveMaster(ProCode,SubCode,Branch,Amount,IncType,RefNo,de) values (@ProCode,@SubCode,@Branch,@Amount,@IncType,@RefNo,'N')"
                    Cmd.ExecuteNonQuery()
                Next
            Next
            Tr.Commit()
        Catch ex As Exception
            ' Tr is still Nothing when opening the connection or starting the transaction fails,
            ' so there is nothing to roll back.
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
            ' Leaving here skips the reset below, so the typed value stays for a retry. Finally
            ' still closes the connection.
            Exit Sub
        Finally
            Con.Close()
        End Try
        TxtValue.Text = ""
        FillDatas(True)
        LstBranch.Focus()
    End Sub
End Class
