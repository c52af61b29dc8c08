' Builds the sales summary grid. CmdView_Click turns the checked branches and the filter options
' into one parameterised query, which groups sales rows by branch, date, kind and section. It then
' walks the sorted result and writes detail rows into Msf. AddTotal and Cell share the running
' totals array and the number formatting with it. AddTotal zeroes the array after writing, so each
' kind's total starts again from nothing. The other handlers colour the branch list on focus and
' move focus from control to control with Enter.
Imports System.Data.SqlClient
' The sales summary's view and the handlers of its filter panel, as its near copy
' FrmSalesTimeBySummary and the section-wise sales screens have them.
Partial Public Class FrmSalesSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums the bills of the period per date and section (the stock group's section) for the
    ''' checked branches: sales, and when ticked the sales returns and purchases taken back in the
    ''' bills, each as its own lines, with a total per kind. With branch break-up every branch gets
    ''' its own block.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Cmd As New SqlCommand
        Dim Branches As String = ""
        For Each It As ListViewItem In CboBranch.Items
            ' The branch code is the number after the backtick in the item text, so "MAIN`3" gives
            ' 3. Unchecked items, and items whose text yields no positive number, are skipped.
            If It.Checked And Val(Trim(Mid(It.Text, InStr(Trim(It.Text), "`") + 1))) > 0 Then
                ' The placeholder name is built from the parameter count before the parameter is
                ' added. This line and the next therefore produce the same name, such as @b0, then
                ' @b1.
                Branches = Branches & IIf(Branches = "", "", ",") & "@b" & Cmd.Parameters.Count
                Cmd.Parameters.AddWithValue("@b" & Cmd.Parameters.Count, CInt(Val(Trim(Mid(It.Text, InStr(Trim(It.Text), "`") + 1)))))
            End If
        Next
        ' With no branch left, the query would end in "in()", which SQL Server rejects, so the
        ' report stops here.
        If Branches = "" Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        ' Only the date parts are passed, and BETWEEN is inclusive, so rows dated on both end days
        ' are counted.
        Cmd.Parameters.AddWithValue("@Fr", DtpFrDate.Value.Date)
        Cmd.Parameters.AddWithValue("@To", DtpToDate.Value.Date)
        ' Sales are always included. Each ticked box ORs in one more kind, so ticking both boxes
        ' reads all three kinds.
        Dim Kinds As String = "(RecIss='I' and isnull(BillType,'')<>'BI')"
        If ChkSR.Checked Then Kinds = Kinds & " or (RecIss='R' and isnull(BillType,'')='SR')"
        If ChkPurchase.Checked Then Kinds = Kinds & " or (RecIss='R' and isnull(BillType,'')<>'SR')"
        Dim Section As String = "(select top 1 SectionName from " & MAINDB & ".Dbo.SectionMaster where SectionCode=(select top 1 SectionCode from " & MAINDB & ".Dbo.SectionDetail where StockGroupCode=" &
            "(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode=(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=" &
            "(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)))))"
        ' Without branch break-up, every row gets branch 0 and an empty name, so all branches fold
        ' into one group. The kind code 1, 2 or 3 later indexes KindName.
        Dim Sql As String = "select * from (select " & IIf(chkBranchBreakUp.Checked, "Branch,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch)", "0 Branch,''") & " BranchName,RDate," &
            "(case when RecIss='I' then 1 when isnull(BillType,'')='SR' then 2 else 3 end) Kind," & Section & " SectionName," &
            "Pieces,Weight,NetWeight,Amount,Tax,Total,BillNo from Sales D where isnull(de,'')<>'Y' and RDate between @Fr and @To and Branch in(" & Branches & ") and (" & Kinds & ")) S"
        ' A blank entry or "ALL" means no section filter. The filter sits on the outer derived
        ' table because SectionName exists only as an alias there.
        If Trim(CboSectionName.Text) <> "" And UCase(Trim(CboSectionName.Text)) <> "ALL" Then
            Sql = Sql & " where SectionName=@Sec"
            Cmd.Parameters.AddWithValue("@Sec", Trim(CboSectionName.Text))
        End If
        ' Sorting by branch and then kind keeps each branch's kinds together. The loop below
        ' depends on this to place its total rows.
        Sql = "select Branch,BranchName,RDate,Kind,SectionName,count(distinct BillNo) Bills,sum(Pieces) Qty,sum(Weight) GrsWt,sum(NetWeight) NetWt,sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total from (" & Sql &
            ") T group by Branch,BranchName,RDate,Kind,SectionName order by BranchName,Branch,Kind,RDate,SectionName"
        Cmd.CommandText = Sql
        Dim Dt As New DataTable
        Using Con As New SqlConnection(TranStr)
            Cmd.Connection = Con
            Con.Open()
            Dt.Load(Cmd.ExecuteReader)
        End Using

        Dim KindName() As String = {"", "SALES", "SALES RETURN", "PURCHASE"}
        With Msf
            .Clear()
            .Rows.Count = 1 : .Cols.Count = 10 : .Rows.Fixed = 1
            Dim Heads() As String = {"Date", "Details", "Section", "Bills", "Qty", "GrsWt", "NetWt", "Amount", "Tax", "Total"}
            For I As Integer = 0 To 9
                .Item(0, I) = Heads(I)
                .Cols(I).Width = IIf(I = 1 Or I = 2, 150, 95)
            Next
            Dim Tot(9) As Double
            ' These sentinel values make the first row open a block. LKind -1 means no total is
            ' pending yet.
            Dim LBranch As String = "..xx..", LKind As Integer = -1
            For Each Dr As DataRow In Dt.Rows
                Dim BKey As String = Dr("Branch") & "`" & Dr("BranchName")
                ' A change of branch or kind first writes the previous kind's total. Without
                ' break-up, BKey is always "0`", so only kind changes fire.
                If BKey <> LBranch Or Val(Dr("Kind") & "") <> LKind Then
                    If LKind > 0 Then AddTotal(KindName(LKind), Tot)
                    If BKey <> LBranch And chkBranchBreakUp.Checked Then
                        .Rows.Count += 1
                        For I As Integer = 0 To 2
                            .Item(.Rows.Count - 1, I) = UCase(Trim(Dr("BranchName") & ""))
                        Next
                    End If
                    LBranch = BKey : LKind = Val(Dr("Kind") & "")
                End If
                .Rows.Count += 1
                Dim R As Integer = .Rows.Count - 1
                .Item(R, 0) = Format(Dr("RDate"), "dd/MMM/yyyy")
                .Item(R, 1) = KindName(LKind)
                .Item(R, 2) = Trim(Dr("SectionName") & "")
                ' The first three slots are zero padding, so array indices 3 to 9 line up with
                ' grid columns 3 to 9.
                Dim Vals() As Double = {0, 0, 0, Val(Dr("Bills") & ""), Val(Dr("Qty") & ""), Val(Dr("GrsWt") & ""), Val(Dr("NetWt") & ""), Val(Dr("Amount") & ""), Val(Dr("Tax") & ""), Val(Dr("Total") & "")}
                For I As Integer = 3 To 9
                    .Item(R, I) = Cell(I, Vals(I))
                    Tot(I) += Vals(I)
                Next
            Next
            ' This writes the last kind's total. An empty result leaves LKind at -1, so no total
            ' row is added.
            If LKind > 0 Then AddTotal(KindName(LKind), Tot)
        End With
        LblHelp.Text = IIf(Dt.Rows.Count = 0, "No Sales", "")
        Msf.Focus()
    End Sub

    ''' <summary>A total row for the kind just listed; the running totals start again.</summary>
    Private Sub AddTotal(ByVal Kind As String, ByVal Tot() As Double)
        With Msf
            .Rows.Count += 1
            .Item(.Rows.Count - 1, 1) = Kind & " TOTAL"
            For I As Integer = 3 To 9
                .Item(.Rows.Count - 1, I) = Cell(I, Tot(I))
                Tot(I) = 0
            Next
        End With
    End Sub

    ''' <summary>Counts as they are, weights to three places, money to two; nothing for zero.</summary>
    Private Function Cell(ByVal Col As Integer, ByVal Value As Double) As String
        ' For example, Cell(5, 12.3456) gives "12.346" and Cell(7, 1500) gives "1500.00".
        If Value = 0 Then Return ""
        If Col = 3 Or Col = 4 Then Return CStr(Value)
        Return Format(Value, IIf(Col = 5 Or Col = 6, "0.000", "0.00"))
    End Function

    ''' <summary>
    ''' BackColor is set late-bound on whatever control is passed. Pattern 1 gives aqua, and any
    ''' other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the branches.
            emp()
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' Enter here moves to the branch list, and Enter there moves to the View button, forming
        ' the keyboard path through the filters.
        If e.KeyCode = Keys.Enter Then CboBranch.Focus()
    End Sub
End Class
