' Handles keyboard movement between the tag-entry controls, loads open lots into the DataProduct
' grid, and passes a row picked in the tagged grid to the tag number boxes. Both lot buttons
' follow the same steps: read the latest date session, close the form if there is none, mark fully
' consumed lots as completed, then bind the remaining open lots to DataProduct. The two buttons
' set different Flag values. They also split the lots between them on a BillNo starting with ME
' and a BType of Part. The tagged grid's double-click and D key copy the current row's TagID into
' the tag boxes and replay key handling on them.
Imports Customs
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    Private Sub TxtDealerTagID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDealerTagID.KeyDown
        ' Enter moves focus to TxtIGICt when the trimmed, upper-cased compcode is one of sixteen
        ' fixed codes; any other code goes to the stone subcode combo instead.
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
                TxtIGICt.Focus()
            Else
                CboStSubcode.Focus()
            End If
        End If
    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on to the designer combo. F1 replaces the TxtRemarks reference with
            ' whatever FillComboBoxNormal returns, using the distinct remarks already stored in
            ' Taged, sorted alphabetically.
            CboDesiner.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            TxtRemarks = FillComboBoxNormal(TxtRemarks, "Select Distinct Remarks From Taged Order By Remarks", TranCon, "")
        End If
    End Sub

    Private Sub TxtStWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStWt.TextChanged
    End Sub

    Private Sub TxtRateId_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.TextChanged
    End Sub

    Private Sub TxtOrdRepNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.TextChanged
    End Sub

    Private Sub TxtLessWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.TextChanged
    End Sub

    Private Sub TxtStPcs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStPcs.TextChanged
    End Sub

    Private Sub DtpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown
        ' Enter on the date picker moves focus on to the branch combo.
        If e.KeyCode = Keys.Enter Then CboBranch.Focus()
    End Sub

    Private Sub TxtNetWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.TextChanged
    End Sub

    Private Sub TxtSalRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalRate.Enter
        ' BackColorSk is called with 1 on Enter and with 0 on Leave, so the two handlers must stay
        ' paired.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSalRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalRate.KeyDown
        ' Enter moves from the sale rate to the less-weight box.
        If e.KeyCode = Keys.Enter Then TxtLessWt.Focus()
    End Sub

    Private Sub TxtSalRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSalRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cmdLot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLot.Click
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        ' The newest CurDate for ProjectCode 4 becomes the form date. If there is no row or the
        ' date is blank, DateValid is cleared, the form closes and no lots are loaded.
        Dim dr As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If dr.Read Then
            If Trim(dr("Dates") & "") <> "" Then
                DtpDate.Value = Format(dr("Dates"), "dd/MMM/yyyy") : DateValid = True
            Else
                MsgBox("Date Session Failed") : DateValid = False
                Me.Close()
                dr.Close() : Exit Sub
            End If
        Else
            MsgBox("Date Session Failed") : Me.Close() : dr.Close() : Exit Sub
        End If
        ' Flag is "RE" for this list of regular lots; Button2 sets "AS" for its own list.
        Flag = "RE"
        ' Marks a lot completed once every consumed counterpart has reached its total: pieces,
        ' amount, gross weight, stone and diamond weight, and stone and diamond amount, with nulls
        ' counting as 0. Example: Piece 5 with CPiece 5, Amount 1000 with CAmount 1000, and every
        ' other pair at 0 gives Completed = 'Y'. Running this before the select keeps such lots
        ' out of the grid.
        dr = SKDATA("update Lot set Completed='Y' where isnull(Piece,0)<=isnull(cpiece,0) and isnull(amount,0)<=isnull(camount,0) and isnull(completed,'')<>'Y'  and isnull(de,'')<>'Y' and isnull(Grsweight,0)<=isnull(cgrsweight,0) and  isnull(stnwt,0)<=isnull(cstnwt,0) and  isnull(diawt,0)<=isnull(cdiawt,0) and  isnull(stnamount,0)<=isnull(stncamount,0)  and  isnull(diaamount,0)<=isnull(diacamount,0)", TranCon)
        dr.Close()
        ' Keeps lots that are not completed and not flagged de, and that still have unconsumed
        ' pieces or at least 0.5 unconsumed gross weight. Example: pieces 10 of 10 and gross 50.3
        ' against 49.9 leaves 0.4, so the lot is dropped. Lots whose BillNo starts with ME or
        ' whose BType is PART are left to Button2. The inner join to Product also drops lots
        ' without a matching product.
        da = New SqlDataAdapter("select L.LotNo,convert(varchar, Idate, 103) LotDate,Proname,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=L.Maker) SmithName,SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,intLineSet,Maker,OrderNo,StoneLine,L.IssBranch,L.IDate,L.MetalCode from Lot L inner join " & MAINDB & ".dbo.Product P on p.procode=l.procode left outer join " & MAINDB & ".dbo.SubProduct S on S.Procode=P.Procode and S.Subcode=L.Subcode where isnull(completed,'')<>'Y'  and isnull(L.de,'')<>'Y' and ((ISNULL(L.Piece,0)-ISNULL(L.CPiece,0))<>0 or (ISNULL(L.GrsWeight,0)-ISNULL(L.CGrsWeight,0))>=0.5) and isnull(BillNo,'') not like 'ME%' and isnull(BType,'')<>'PART' order by IDate Desc, Lotno,Intlineset,Proname,TagTypeName", TranCon)
        ' The table name ends in Node_ID, and the grid is bound to that same name two steps later.
        ds = New DataSet : da.Fill(ds, "SKTaged" & Node_ID)
        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .BackColor = Color.Bisque
        End With
        With DataProduct
            .Visible = True : .Left = 0 : .Top = 10 : .Height = 515 : .Width = 990
            .DataBindings.Clear() : .DataSource = ds.Tables("SKTaged" & Node_ID)
            ' The widths follow this query's column order: LotNo, LotDate, Proname, SmithName,
            ' SubProName, Piece.
            .Columns(0).Width = 100 : .Columns(1).Width = 100 : .Columns(2).Width = 150 : .Columns(3).Width = 200 : .Columns(4).Width = 200 : .Columns(5).Width = 75
            .Refresh() : .Focus()
        End With

    End Sub
    Private Sub VisibleSep()
        Dim Frm As Form
        ' Minimizes every open form except the one tagged "mainform" and this form itself, matched
        ' by name.
        For Each Frm In My.Application.OpenForms
            If Trim(Frm.Tag) <> "mainform" And Trim(Frm.Name) <> Me.Name Then
                Frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim dr As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If dr.Read Then
            If Trim(dr("Dates") & "") <> "" Then
                DtpDate.Value = Format(dr("Dates"), "dd/MMM/yyyy") : DateValid = True
            Else
                MsgBox("Date Session Failed") : DateValid = False
                Me.Close()
                dr.Close() : Exit Sub
            End If
        Else
            MsgBox("Date Session Failed") : Me.Close() : dr.Close() : Exit Sub
        End If
        Flag = "AS"
        dr = SKDATA("update Lot set Completed='Y' where isnull(Piece,0)<=isnull(cpiece,0) and isnull(amount,0)<=isnull(camount,0) and isnull(completed,'')<>'Y'  and isnull(de,'')<>'Y' and isnull(Grsweight,0)<=isnull(cgrsweight,0) and  isnull(stnwt,0)<=isnull(cstnwt,0) and  isnull(diawt,0)<=isnull(cdiawt,0) and  isnull(stnamount,0)<=isnull(stncamount,0)  and  isnull(diaamount,0)<=isnull(diacamount,0)", TranCon)
        dr.Close()
        ' This is the counterpart of cmdLot's query, limited to lots whose BillNo starts with ME
        ' or whose BType is Part. It has no product join, so Proname and SubProName come back as
        ' Null, and MetalCode is added as the third column.
        da = New SqlDataAdapter("select L.LotNo,convert(varchar, Idate, 103) LotDate,MetalCode,Null Proname,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=L.Maker) SmithName,Null SubProName,isnull(Piece,0) Piece,isnull(GrsWeight,0)GrsWeight,isnull(NetWeight,0)NetWeight,isnull((select counter from " & MAINDB & ".dbo.PCounter where Countercode=L.Counter),'') CounterName,isnull(Amount,0)Amount,isnull((select Branch from " & MAINDB & ".dbo.Branch where Branchcode=L.Branch),'') BranchName,isnull(CPiece,0)CPiece,isnull(CGrsWeight,0)CGrsWeight,isnull(CNetWeight,0)CNetWeight,isnull(CAmount,0)CAmount,isnull(Completed,'')Completed,L.Rno,isnull(L.Branch,0)Branch,isnull(Counter,0)Counter,isnull(L.Procode,0)Procode,isnull(L.Subcode,0)Subcode,isnull((select Type from " & MAINDB & ".dbo.TagType where TagtypeCode=isnull(L.TagType,0)),'') TagTypeName,L.TagType,isnull(stnGrsWeight,0)stnGrsWeight,isnull(stnNetWeight,0)stnNetWeight,isnull(stnAmount,0)stnAmount,isnull(diaGrsWeight,0)diaGrsWeight,isnull(diaNetWeight,0)diaNetWeight,isnull(diaAmount,0)diaAmount,isnull(stnCGrsWeight,0)stnCGrsWeight,isnull(stnCNetWeight,0)stnCNetWeight,isnull(stnCAmount,0)stnCAmount,isnull(diaCGrsWeight,0)diaCGrsWeight,isnull(diaCNetWeight,0)diaCNetWeight,isnull(diaCAmount,0)diaCAmount,intLineSet,Maker,OrderNo,StoneLine,L.IssBranch,L.IDate,L.MetalCode from Lot L where isnull(completed,'')<>'Y' and isnull(L.de,'')<>'Y' and ((ISNULL(L.Piece,0)-ISNULL(L.CPiece,0))<>0 or (ISNULL(L.GrsWeight,0)-ISNULL(L.CGrsWeight,0))>=0.5) and (isnull(BillNo,'')  like 'ME%' or BType='Part') order by IDate Desc, Lotno,TagTypeName", TranCon)
        ds = New DataSet : da.Fill(ds, "SKTaged" & Node_ID)
        With DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .BackColor = Color.Bisque
        End With
        With DataProduct
            .Visible = True : .Left = 0 : .Top = 10 : .Height = 515 : .Width = 990
            .DataBindings.Clear() : .DataSource = ds.Tables("SKTaged" & Node_ID)
            ' Columns shift by one against cmdLot because of MetalCode at index 2. Index 5 is the
            ' all-null SubProName and is hidden, and Piece moves to index 6.
            .Columns(0).Width = 100 : .Columns(1).Width = 100 : .Columns(2).Width = 50 : .Columns(3).Width = 200 : .Columns(4).Width = 250 : .Columns(5).Visible = False : .Columns(6).Width = 75
            .Refresh() : .Focus()
        End With

    End Sub

    Private Sub DataProduct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataProduct.KeyPress
        ' Marking every key press as handled stops typed characters from being processed by the
        ' grid, while KeyDown keys such as arrows still reach it.
        e.Handled = True
    End Sub

    Private Sub ChkMultyTag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMultyTag.CheckedChanged
    End Sub

    Private Sub ChkMultyTag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkMultyTag.KeyDown
        ' Enter on the multi-tag check box moves on to gross weight.
        If e.KeyCode = Keys.Enter Then TxtGrsWt.Focus()
    End Sub

    Private Sub MsfTaged_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTaged.DoubleClick
        ' The TagID of the current row goes into TxtTagNo. Focus is set before SendKeys so the F1
        ' key press lands in TxtTagNo as if the user had typed it.
        TxtTagNo.Text = Trim(MsfTaged.Item(MsfTaged.Row, "TagID") & "")
        TxtTagNo.Focus()
        SendKeys.Send("{F1}")
    End Sub

    Private Sub MsfTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTaged.KeyDown
        If e.KeyCode = Keys.D Then
            ' The D key loads the current row's TagID into both tag boxes and calls TxtBarTagNo's
            ' KeyDown handler directly with E1. TxtBarTagNo is then cleared, so only TxtTagNo
            ' keeps the number afterwards.
            TxtTagNo.Text = Trim(MsfTaged.Item(MsfTaged.Row, "TagID") & "")
            TxtBarTagNo.Text = TxtTagNo.Text
            TxtBarTagNo_KeyDown(TxtBarTagNo, E1)
            TxtBarTagNo.Text = ""
        End If
    End Sub

End Class
