' Fills the level grid and clears the level boxes. FillDatas loads the live ReOrder rows into Msf,
' optionally narrowed by the checked pickers, and keeps the hidden Rno that Edit and Delete use.
' cls clears only the level boxes, so the weight range stays for the next level. Enter on the
' branch list refreshes the grid and moves on to the weights.
Imports System.Data.SqlClient
Partial Public Class FrmReOrderLevelJewellers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows in Msf the re-order levels already saved (ReOrder rows not marked de='Y'), with the
    ''' saved row's Rno that the grid's Delete reads. With Filters the checked sub-products, sizes
    ''' and branches of the pickers narrow the rows, as the re-order level entry screen does.
    ''' </summary>
    Private Sub FillDatas(ByVal Filters As Boolean)
        Dim Str As String = ""
        ' SNo is selected as 0 and renumbered after binding. Tables go unqualified because the
        ' query runs on conset.MainCon.
        Str = "Select 0 SNo,(Select Top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=D.SubCode))) ProductGroup,"
        Str = Str & "(Select Top 1 SubProName from SubProduct where SubCode=D.SubCode) SubProductName,(Select Top 1 SizeName from SizeMaster where SizeCode=D.SizeCode) SizeName,"
        Str = Str & "Ranges,MinPcs,MaxPcs,FromWeight,ToWeight,MinWt,MaxWt,MinAmt,MaxAmt,"
        Str = Str & "(select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName,Branch,Rno,RefNo,SubCode "
        Str = Str & " from ReOrder D where ISNULL(de,'')<>'Y' "
        Dim Values As New List(Of Object)
        ' With False every live level is listed, whatever is checked.
        If Filters = True Then
            Str = Str & CheckedIn(Values, "Sub", LstSubProduct, " and SubCode in(", ") ")
            Str = Str & CheckedIn(Values, "Size", LstSize, " and isnull(SizeCode,0) in(", ") ")
            Str = Str & CheckedIn(Values, "Branch", LstBranch, " and isnull(D.Branch,0) in(", ") ")
        End If
        Str = Str & " order by BranchName,ProductGroup,SubProductName,FromWeight "
        Dim ds As New DataSet
        Dim ada As New SqlDataAdapter(Str, conset.MainCon)
        SKParams(ada.SelectCommand, Values.ToArray())
        ada.Fill(ds, "SKROLV" & conset.Node_ID)
        With Msf
            .DataSource = Nothing
            .DataSource = ds.Tables("SKROLV" & conset.Node_ID)
            ' Rno stays in the table though hidden, because Edit reads it from the row.
            .Cols("Branch").Visible = False
            .Cols("Rno").Visible = False
            .Cols("RefNo").Visible = False
            .Cols("SubCode").Visible = False
            ' Row 0 is the header, so data rows are numbered from 1 in the first column.
            For J As Integer = 1 To .Rows.Count - 1
                .Item(J, 0) = J
            Next
        End With
    End Sub

    Private Sub cls()
        TxtMaxPcs.Text = ""
        TxtMinPcs.Text = ""
        TxtMaxWt.Text = ""
        TxtMinWt.Text = ""
        TxtMaxAmt.Text = ""
        TxtMinAmt.Text = ""
        TxtMaxDPcs.Text = ""
        TxtMinDpcs.Text = ""
        TxtMaxDWt.Text = ""
        TxtMinDWt.Text = ""
    End Sub

    Private Sub LstBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The list is refreshed by the checked branches before entry starts at From weight.
            Call FillDatas(True)
            TxtFrWt.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            LstBranch = conset.FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", conset.MainCon, "ALL")
        End If
    End Sub

    ' The entry colour of the focused control, as the other screens set it.
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        ' Str is late-bound, so any control with a BackColor property can be passed.
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
End Class
