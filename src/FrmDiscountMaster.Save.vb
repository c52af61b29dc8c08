' Handles the branch list's keys and saves discount slabs for the discount master form. Save reads
' the checked sub-products, branches, sizes and designer from the form's lists. It checks the
' weights and discount, then asks the user to confirm. It writes every combination inside a single
' transaction on a new connection, then clears the entry boxes and reloads the grid through the
' form's other methods.
Imports System.Data.SqlClient
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>Enter moves on to the from weight; F1 reloads the branches.</summary>
    Private Sub LstBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFrWt.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            LstBranch = FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' Saves one discount slab (from/to weight, range, discount type and value) for every chosen
    ''' sub-product, branch and size (no size, item "NO", gives size 0) into DiscMaster, in one
    ''' transaction: open slabs of the same sub-product, branch, size and range, or of the same
    ''' weights, are marked deleted first, and the new rows share the next RefNo. The staff is the
    ''' first chosen designer, if any.
    ''' </summary>
    Private Sub Save()
        Dim SubCodes As List(Of Integer) = CheckedCodes(LstSubProduct)
        Dim Branches As List(Of Integer) = CheckedCodes(LstBranch)
        ' The checks run in this order, and the first one that fails sets the focus and stops the
        ' save. A to weight equal to the from weight passes.
        If SubCodes.Count = 0 Then MsgBox("Please Select Any Product") : LstSubProduct.Focus() : Exit Sub
        If Branches.Count = 0 Then MsgBox("Invalid Branch") : LstBranch.Focus() : Exit Sub
        If Val(TxtToWt.Text) < Val(TxtFrWt.Text) Then MsgBox("Invalid Weight") : TxtFrWt.Focus() : Exit Sub
        If Val(TxtMaxPcs.Text) <= 0 Then MsgBox("Invalid Discount") : TxtMaxPcs.Focus() : Exit Sub
        Dim Sizes As New List(Of Integer)
        ' Row 0 is skipped. Each checked row's code is read from the text after the backtick, so
        ' "Small`4" gives 4.
        For i As Integer = 1 To LstSize.Items.Count - 1
            If LstSize.Items(i).Checked Then Sizes.Add(CInt(Val(Trim(Mid(LstSize.Items(i).Text, InStr(Trim(LstSize.Items(i).Text), "`") + 1)))))
        Next
        ' Size 0 matches the isnull(SizeCode,0) test in the update below.
        If Sizes.Count = 0 Then Sizes.Add(0)
        Dim Staff As Integer = 0
        For i As Integer = 1 To LstDesigner.Items.Count - 1
            ' Only the first checked designer counts, because Exit For stops the scan.
            If LstDesigner.Items(i).Checked Then Staff = CInt(Val(Trim(Mid(LstDesigner.Items(i).Text, InStr(Trim(LstDesigner.Items(i).Text), "`") + 1)))) : Exit For
        Next
        If MsgBox("Do You Want Save", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "A.RAJAN") <> MsgBoxResult.Yes Then Exit Sub

        Dim Con As New SqlConnection(MainStr)
        Dim Tr As SqlTransaction = Nothing
        Try
            Con.Open()
            Tr = Con.BeginTransaction()
            Dim Cmd As New SqlCommand("select RangeCode from RangeMaster where isnull(RangeName,'')=@RangeName and isnull(Active,'')='Y'", Con, Tr)
            Cmd.Parameters.AddWithValue("@RangeName", Trim(TxtRange.Text))
            ' With no matching range, ExecuteScalar gives Nothing, Nothing & "" gives "", and Val
            ' gives 0, so RangeCode becomes 0.
            Dim RangeCode As Integer = CInt(Val(Cmd.ExecuteScalar() & ""))
            Cmd.CommandText = "select isnull(max(RefNo),0)+1 from DiscMaster"
            ' The RefNo is read once inside the transaction, so every row inserted by this save
            ' shares it.
            Dim RefNo As Integer = CInt(Cmd.ExecuteScalar())
            For Each SubCode As Integer In SubCodes
                For Each Branch As Integer In Branches
                    For Each SizeCode As Integer In Sizes
                        ' The insert adds four parameters onto the same command, so each pass
                        ' starts again from the update's parameters alone.
                        Cmd.Parameters.Clear()
                        Cmd.Parameters.AddWithValue("@SubCode", SubCode)
                        Cmd.Parameters.AddWithValue("@Branch", Branch)
                        Cmd.Parameters.AddWithValue("@SizeCode", SizeCode)
                        Cmd.Parameters.AddWithValue("@Ranges", RangeCode)
                        Cmd.Parameters.AddWithValue("@FrWt", Math.Round(Val(TxtFrWt.Text), 3))
                        Cmd.Parameters.AddWithValue("@ToWt", Math.Round(Val(TxtToWt.Text), 3))
                        Cmd.Parameters.AddWithValue("@DeStaff", Trim(frmSKSUNMAIN.LBLUSERNAME.Text))
                        Cmd.Parameters.AddWithValue("@Today", Now.Date)
                        ' The parts are not zero-padded, so 9:05:07 is stored as "9:5:7".
                        Cmd.Parameters.AddWithValue("@Time", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
                        ' An open slab is retired if it has the same range, or if it has exactly
                        ' the same from and to weights. For example, range 3 retires every open
                        ' range-3 row for that sub-product, branch and size.
                        Cmd.CommandText = "update DiscMaster set de='Y',destaff=@DeStaff,dedated=@Today,detime=@Time where isnull(de,'')<>'Y' and SubCode=@SubCode and Branch=@Branch and isnull(SizeCode,0)=@SizeCode" &
                            " and (isnull(Ranges,0)=@Ranges or (FromWeight=@FrWt and ToWeight=@ToWt))"
                        Cmd.ExecuteNonQuery()
                        Cmd.Parameters.AddWithValue("@DiscFlag", Trim(CboDisc.Text))
                        Cmd.Parameters.AddWithValue("@Discount", Math.Round(Val(TxtMaxPcs.Text), 2))
                        Cmd.Parameters.AddWithValue("@CrDrCode", Staff)
                        Cmd.Parameters.AddWithValue("@RefNo", RefNo)
                        Cmd.CommandText = "insert into DiscMaster(SubCode,Branch,SizeCode,Ranges,FromWeight,ToWeight,DiscFlag,Discount,CRDRCode,RefNo,de) values (@SubCode,@Branch,@SizeCode,@Ranges,@FrWt,@ToWt,@DiscFlag,@Discount,@CrDrCode,@RefNo,'N')"
                        Cmd.ExecuteNonQuery()
                    Next
                Next
            Next
            ' The commit comes only after every combination is written, so any failure rolls back
            ' all of them.
            Tr.Commit()
        Catch ex As Exception
            If Tr IsNot Nothing Then Tr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
            ' The entries stay as they were so the user can retry. Finally still closes the
            ' connection.
            Exit Sub
        Finally
            Con.Close()
        End Try
        ' After a commit, the piece boxes are cleared and the grid reloads with the current list
        ' filters.
        cls()
        FillDatas(True)
        TxtFrWt.Focus()
    End Sub
End Class
