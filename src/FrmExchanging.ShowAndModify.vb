' Lets the exchanging form browse saved exchange entries and reload one into its editing controls.
' Clicking the Show or Modify radio runs FillShow, which loads exchange-tagged Melting rows into
' MsfShow, newest first. Clicking, double-clicking or entering a cell of that grid runs FillDatas,
' which clears the form, reads the matching Testing row into the text and combo boxes, looks up
' the linked melting number through MsfMeltNo and ends with Calc. The shared ViewShowTF flag is
' false while MsfShow is being rebound, so cell-entry events raised by the rebind stop FillDatas
' before it reads a half-loaded grid.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmExchanging
    Inherits System.Windows.Forms.Form

    Private Sub MsfMeltNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfMeltNo.Click
    End Sub

    Private Sub TxtMeltingNo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltingNo.DoubleClick
        FillMeltNo()
    End Sub

    ''' <summary>
    ''' Enter opens the melting lookup only when the box is blank; Enter on a box with text does
    ''' nothing here.
    ''' </summary>
    Private Sub TxtMeltingNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMeltingNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtMeltingNo.Text) = "" Then
                FillMeltNo()
            End If
        End If
    End Sub

    Private Sub TxtMeltingNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltingNo.TextChanged

    End Sub

    Private Sub TxtOldPurity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOldPurity.TextChanged

    End Sub

    Private Sub TxtCommPer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCommPer.TextChanged

    End Sub

    Private Sub RadioShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged

    End Sub

    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        FillShow()
    End Sub

    ''' <summary>
    ''' Grouping on metal, settlement numbers, date, year and branch lists each settlement once,
    ''' even when Melting holds several rows for it. The key columns hidden below are still read by
    ''' name in FillDatas, so they must stay in the select list.
    ''' </summary>
    Private Sub FillShow()
        With MsfShow
            Dim Sqlcon As SqlConnection
            Dim adp As SqlDataAdapter
            Dim Ds As DataSet
            Dim Str As String
            ' Cleared before the rebind so EnterCell events fired while the grid refills cannot
            ' run FillDatas on it.
            ViewShowTF = False
            .Visible = True
            Sqlcon = New SqlConnection
            Sqlcon.ConnectionString = conset.TranStr
            Sqlcon.Open()
            Str = ""
            ' Style 103 turns RDate into dd/mm/yyyy text for display, while the raw RDate column
            ' is still what the query sorts on.
            Str = "Select SettRecIssNo BillNo,convert(varchar,RDate,103) Dates,SettBillNo BillNos,RDate,SettYearControl YearControl,SettBranch Branch,SettRefNo RefNo,Metal From Melting D "
            Str = Str & " where isnull(de,'')<>'Y' and  Entrypoint='Exchanging' and isnull(BType,'')='EXCH' "
            Str = Str & " Group By Metal,SettRecIssNo,SettBillNo,RDate,SettYearControl,SettBranch,SettRefNo order by RDate Desc, SettRecIssNo Desc"
            adp = New SqlDataAdapter(Str, Sqlcon)
            Ds = New DataSet
            adp.Fill(Ds, "SKMeltS" & conset.Node_ID)
            Sqlcon.Close()
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKMeltS" & conset.Node_ID)
            .Cols(0).Width = 100
            .Cols(0).TextAlign = TextAlignEnum.LeftCenter
            .Cols(1).Width = 100
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Refresh()
            ' Set only after the columns are laid out; if the query throws, the flag stays false
            ' and FillDatas does nothing until a later FillShow succeeds.
            ViewShowTF = True
            .Focus()
        End With
    End Sub

    Private Sub RadioModify_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.CheckedChanged

    End Sub

    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        FillShow()
    End Sub

    Private Sub MsfShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        FillDatas()
    End Sub

    Private Sub MsfShow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.DoubleClick
        FillDatas()
        MsfShow.Visible = False
    End Sub

    ''' <summary>
    ''' Runs on cell entry, so moving through the grid with the arrow keys loads each entry as it is
    ''' reached.
    ''' </summary>
    Private Sub MsfShow_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        FillDatas()
    End Sub

    ''' <summary>
    ''' Escape hides the grid without reloading. Enter keeps the grid open under RadioNew; otherwise
    ''' it hides the grid and leaves the row already loaded by EnterCell on the form.
    ''' </summary>
    Private Sub MsfShow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfShow.Visible = False
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            If RadioNew.Checked = True Then
                MsgBox("Not Allow Edit")
                Exit Sub
            End If
            e.Handled = True
            MsfShow.Visible = False
        End If
    End Sub
    Private Sub FillDatas()

        ' The form is cleared first, so the early exits below leave it blank rather than showing
        ' the previous entry.
        cls()
        If MsfShow.Row < 0 Then
            Exit Sub
        End If
        If ViewShowTF = False Then Exit Sub
        Dim Cmd As SqlDataReader
        Dim Sqlcon As SqlConnection
        Dim adp As SqlDataAdapter
        Dim Ds As DataSet
        Dim Subid As Integer = 0
        ' Fills the metal combo with the single name whose code matches the row's Metal value,
        ' doubling any quotes so they cannot end the string early.
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where MetalCode='" & Replace(Trim(MsfShow(MsfShow.Row, "Metal") & ""), "'", "''") & "' Order by Name", conset.MainCon, "")
        If CboMetal.Items.Count > 0 Then
            CboMetal.Text = CboMetal.Items(0)
        End If
        ' The settlement is keyed by SettRecIssNo, SettBillNo and SettRefNo from the selected row,
        ' and only the first matching Testing row is read. Val turns a blank cell into 0.
        Cmd = conset.SKDATA("Select (Select top 1 CusName from " & conset.MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName, * from Testing D where isnull(de,'')<>'Y' and Entrypoint='Exchanging' and SettRecIssNo=" & Val(Trim(MsfShow(MsfShow.Row, "BillNo") & "")) & " and SettBillNo='" & Replace(Trim(MsfShow(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and SettRefNo=" & Val(Trim(MsfShow(MsfShow.Row, "RefNo") & "")) & " ", conset.TranCon)
        If Cmd.Read = True Then
            ' The sub-product code is kept in Subid because CboOld is filled only after the reader
            ' has been closed.
            Subid = Val(Cmd("SubCode") & "")
            DtpBillDate.Value = Format(Cmd("RDate"), "dd/MMM/yyyy")
            TxtPurity.Text = Format(Val(Cmd("Purity") & ""), "0.00")
            TxtMeltedWt.Text = Format(Val(Cmd("Weight") & ""), "0.000")
            TxtOldPurity.Text = Format(Val(Cmd("ConPurity") & ""), "0.00")
            TxtExChangedWt.Text = Format(Val(Cmd("ConWeight") & ""), "0.000")
            TxtExchangedAmount.Text = Format(Val(Cmd("ExchangedAmount") & ""), "0.00")
            TxtIssueWt.Text = Format(Val(Cmd("NetWeight") & ""), "0.000")
            TxtDiff.Text = Format(Val(Cmd("LessWeight") & ""), "0.000")
            TxtPureWt.Text = Format(Val(Cmd("PureWeight") & ""), "0.000")
            TxtCommPer.Text = Format(Val(Cmd("Wastage") & ""), "0.000")
            TxtCommAmt.Text = Format(Val(Cmd("Others") & ""), "0.00")
            TxtAmount.Text = Format(Val(Cmd("MakCharge") & ""), "0.00")
            TxtAppAmount.Text = Format(Val(Cmd("Amount") & ""), "0.00")
            TxtRate.Text = Format(Val(Cmd("Rate") & ""), "0.00")
            TxtMDAmount.Text = Format(Val(Cmd("StoneAmt") & ""), "0.00")
            TxtMDWt.Text = Format(Val(Cmd("StnWt") & ""), "0.000")
            ' CusCode is taken before Close because the reader's fields cannot be read after it is
            ' closed, and the party query below runs once it is.
            Dim CusCd As Double = Val(Cmd("CusCode") & "")
            Cmd.Close()
            ' Lists only the saved customer, and only while it is still an active EXCHANGER;
            ' otherwise the combo stays empty and no party is shown.
            CmbParty = conset.FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & conset.MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode " & _
            " where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') = 'EXCHANGER' and A.CusCode=" & CusCd & _
            " Order By B.CusName", conset.TranCon, "", 1)
            If CmbParty.Items.Count > 0 Then
                CmbParty.Text = (CmbParty.Items(0))
            End If
            CboOld = conset.FillComboBox1(CboOld, "Select SubProName Name,SubCode Code From SubProduct where isnull(Active,'')<>'N' and subcode=" & Val(Subid) & " order by Name", conset.MainCon, "", 1)
            If CboOld.Items.Count > 0 Then
                CboOld.Text = (CboOld.Items(0))
            End If
        End If
        ' Covers the case where Read found no row; closing an already closed SqlDataReader has no
        ' effect.
        Cmd.Close()
        Dim Mstr As String = ""
        With MsfMeltNo
            .Visible = True
            Mstr = "select RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,Sum(Weight) Weight,RefNo,BillNo,YearControl,Branch from Melting "
            ' Keeps melting entries dated on or before the bill date whose BillNo appears among
            ' the Testing rows of the same settlement and whose metal matches the chosen metal
            ' name.
            Mstr = Mstr & " where entrypoint in('MELTING') and flag='MT' and BType='MT' and ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
            Mstr = Mstr & " and Metal=(select top 1 MetalCode from " & conset.MAINDB & ".dbo.Metal where MetalName=@MetalName) and BillNo in(select billno from Testing where isnull(de,'')<>'Y' and Entrypoint='Exchanging' and SettRecIssNo=" & Val(Trim(MsfShow(MsfShow.Row, "BillNo") & "")) & " and SettBillNo=@SettBillNo and SettRefNo=" & Val(Trim(MsfShow(MsfShow.Row, "RefNo") & "")) & ") "
            Mstr = Mstr & " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch order by RDate,RecIssNo"
            Sqlcon = New SqlConnection
            Sqlcon.ConnectionString = conset.TranStr
            Sqlcon.Open()
            adp = New SqlDataAdapter(Mstr, Sqlcon)
            adp.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            adp.SelectCommand.Parameters.AddWithValue("@SettBillNo", Trim(MsfShow(MsfShow.Row, "BillNos") & ""))
            Ds = New DataSet
            adp.Fill(Ds, "SKSeper" & conset.Node_ID)
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSeper" & conset.Node_ID)
            .Cols(0).Width = 75
            .Cols(1).Width = 80
            .Cols(2).Visible = False
            .Cols(3).Width = 75
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            ' Row 0 is the header row, so more than one row means at least one melting entry was
            ' found. Row 1 is the earliest, because the query orders by RDate and then RecIssNo.
            If .Rows.Count > 1 Then
                .Row = 1

                TxtMeltingNo.Text = Val(.Item(.Row, "MeltingNo"))
            End If
            ' The grid is shown only while it is being filled and is hidden again, so here it
            ' serves only to hold the lookup result.
            .Visible = False
            Sqlcon.Close()
        End With
        TxtRecIssNo.Text = Val(MsfShow(MsfShow.Row, "BillNo") & "")
        ' Calc runs last, after every input box has been filled from the saved entry.
        Calc()
    End Sub

    ''' <summary>
    ''' Characters typed while the grid has focus are discarded; Enter and Escape are handled in
    ''' KeyDown instead.
    ''' </summary>
    Private Sub MsfShow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfShow.KeyPress
        e.Handled = True
    End Sub

    Private Sub MsfMeltNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfMeltNo.KeyPress
        e.Handled = True
    End Sub
End Class
