' Sets up the repair delivery estimate screen: on load it limits the branch and cash counter lists
' to this workstation's node, starts the clock and opens a new estimate. RadioNew_Click resets the
' form and lays out the 29-column MsfSA item grid that FillProduct's pick list feeds. FillView
' lists saved estimates and keeps their key columns hidden in MsfView for the modify path. EntMode
' records the state: 1 for a new estimate and 3 while the saved list is shown.
Imports System.Data.SqlClient
Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the screen as the repair screens open: this workstation's branch and cash counter,
    ''' the clock, then a new estimate.
    ''' </summary>
    Private Sub FrmRepairEstimate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250 : Me.Height = 600
        ' The branch query returns only the branch of this node's active cash counter, so the list
        ' normally holds at most one entry.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter with (nolock) where node_id=@Node_ID and isnull(active,'')<>'N')", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from cashcounter with (nolock) where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        ' With exactly one branch it is selected, so a normal open needs no branch choice before
        ' save.
        If CboBranch.Items.Count = 1 Then CboBranch.Text = CboBranch.Items.Item(0)
        SkTimer.Enabled = True
        ' PerformClick runs RadioNew_Click, so the grid, date and number are set before the first
        ' entry.
        RadioNew.PerformClick()
    End Sub

    ''' <summary>The clock, and the gold and silver rates of the estimate date, as the order delivery reads them.</summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        TxtEstTime.Text = Date.Now.ToLongTimeString
        ' The rates are recomputed on every tick from the bill date, so they follow any change to
        ' DtpBillDate without a separate event.
        ServerGRate = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        ServerSRate = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
    End Sub

    ''' <summary>
    ''' A new estimate: the item grid with the columns the pick list, Calc and save use, the
    ''' session date and the next estimate number (BControl.RepairDeliveryEstNo + 1).
    ''' </summary>
    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim Rs As SqlDataReader
        EntMode = 1
        TxtStaffName.Text = "" : TxtRepairNo.Text = "" : TxtAdvance.Text = ""
        TxtCusID.Text = "" : TxtCusCode.Text = "" : TxtNames.Text = "" : TxtCell.Text = "" : LstAddress.Items.Clear()
        MsfView.Visible = False : MsfSaProduct.Visible = False
        With MsfSA
            .Clear()
            ' A single header row makes row 1 the first item row, and the item loops start from
            ' that row.
            .Cols.Count = 29 : .Rows.Count = 1 : .Row = 0
            Dim Heads() As String = {"Rno", "ProductName", "Description", "Pieces", "Weight", "DustWt", "Recweight", "Remarks", "RepairNo", "DueDate", "Procode", "Subcode", "Metal", "CategoryCode", "OrderNo", "StoneLine", "RecIssNo", "RefNo", "YearControl", "Branch", "RDate", "Wastage", "AddWt", "TotWt", "Making", "Cus_Charge", "Rate", "Amount", "Discount"}
            For I As Integer = 0 To Heads.Length - 1
                .Item(0, I) = Heads(I)
                ' Columns 9 to 20 (DueDate through RDate) are hidden. They still hold the keys and
                ' codes that are written on save.
                .Cols(I).Visible = Not (I >= 9 And I <= 20)
            Next
            ' The product column is edited through CboSASubName, which FillProduct focuses when it
            ' shows its pick list.
            .Cols(1).Editor = CboSASubName
            .Cols(2).Width = 200 : .Cols(7).Width = 200
        End With
        ' The cash counter is filled in only when it is blank and there is one choice, so a
        ' counter already chosen is kept.
        If Trim(CboCashCounter.Text) = "" And CboCashCounter.Items.Count = 1 Then CboCashCounter.Text = CboCashCounter.Items.Item(0)
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        ' DateValid stays False when no session date exists, and the screen stays open.
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then
            DtpBillDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy") : DateValid = True
        Else
            MsgBox("Date Session Failed") : DateValid = False
        End If
        If Not Rs.IsClosed Then Rs.Close()
        TxtRecIssNo.Text = 0
        Rs = SKDATA("Select * from BControl", TranCon)
        ' If BControl has no row or the column is null, the stored number counts as 0, so the next
        ' number shown is 1.
        If Rs.Read AndAlso Not IsDBNull(Rs("RepairDeliveryEstNo")) Then TxtRecIssNo.Text = Val(Rs("RepairDeliveryEstNo"))
        If Not Rs.IsClosed Then Rs.Close()
        ' The shown number is the stored one plus one, e.g. 120 gives 121. Save reads BControl
        ' again and confirms the final number.
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        Calc()
    End Sub

    Private Sub RadioShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        FillView()
    End Sub

    ''' <summary>
    ''' The saved estimates (JewelRepairSmithEst, 'REPAIR DELIVERY ESTIMATE'), one row each, newest
    ''' first, with the keys Modify reads: BillNos, RefNo, BillNo, YearControl and RDate.
    ''' </summary>
    Private Sub FillView()
        ' ViewShowTF stays False while the grid is rebound, and is set True only after the list is
        ' complete.
        EntMode = 3 : ViewShowTF = False
        Dim SqlCon As New SqlConnection(TranStr)
        SqlCon.Open()
        Dim Qry As String = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDate, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,CusCode TCusCode,Branch,CashCounterCode,RDate,(Select Top 1 Oper_ShName from " & MAINDB & ".Dbo.Operator where Oper_Code=S.upStaff) UpStaffName from JewelRepairSmithEst S where isnull(de,'')<>'Y' and EntryPoint='REPAIR DELIVERY ESTIMATE' " &
                            "group by RecIssNo,RDate,Node_ID,BillNo,RefNo,YearControl,CusCode,Branch,CashCounterCode,upStaff order by RDate Desc, RecIssNo Desc"
        Dim Ds As New DataSet
        Dim Da As New SqlDataAdapter(Qry, SqlCon)
        Da.Fill(Ds, "SKRepEstView" & Node_ID)
        SqlCon.Close()
        With MsfView
            .Visible = True
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKRepEstView" & Node_ID)
            .Cols(0).Width = 100 : .Cols(1).Width = 100
            ' Only the number and date columns are shown. The hidden columns remain readable by
            ' name for the modify path.
            For I As Integer = 2 To .Cols.Count - 1
                .Cols(I).Visible = False
            Next
            ' The previous row is restored only if it still exists after the reload.
            If CurViewRow <= .Rows.Count - 1 Then .Row = CurViewRow
            .Col = 0 : .Focus()
        End With
        ViewShowTF = True
    End Sub

    ''' <summary>
    ''' The pick list of the customer's repairs (or of one repair number) not yet delivered, as
    ''' the repair delivery lists them, under the row being entered.
    ''' </summary>
    Private Sub FillProduct(ByVal RepairNo As String)
        ' The pick list opens only from the product column.
        If MsfSA.Col <> 1 Then Exit Sub
        With MsfSaProduct
            ' The list sits just under the current row, with row 0 treated as row 1. For example,
            ' row 3 gives 3 × 19 + 157 = 214.
            .Top = (IIf(MsfSA.Row = 0, 1, MsfSA.Row) * 19) + 157 : .Left = 15 : .Width = 1200 : .Height = 225
            ' If the list is already visible, it is moved but not queried again.
            If .Visible Then Exit Sub
            .Visible = True
            Dim Str As String = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) RepairDate,OrderNo,RecIssno BillNo,StoneLine," &
                  "(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product," &
                  "(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description," &
                  "SubCode,Pieces,Weight,LessWeight DustWt,NetWeight,Remarks Work,convert(varchar,DueDate,103) DueDates,DueDate," &
                  "(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=D.ProCode) Category," &
                  "Metal,Procode,RefNo,YearControl,Branch,RDate,TagGrsWeight,TagNetWeight,Wastage,Pc,Amount,TCusCode," &
                  "(Select top 1 Cusname from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName," &
                  "(Select Sum(LessWeight) from JewelRepairSmith where isnull(de,'')<>'Y' And RecIss='R' and OrderNo=D.OrderNo and SubCode=D.SubCode and StoneLine=D.StoneLine) Lwt" &
                  " From JewelOrder D where isnull(de,'')<>'Y' and isnull(OrderNo,'') Like 'JR%' and isnull(DeliveryDate,'')='' "
            ' A blank repair number lists the customer's open repairs. Otherwise only that
            ' RecIssNo is listed.
            If Trim(RepairNo) = "" Then
                Str = Str & " and TCusCode=@CusCode "
            Else
                Str = Str & " and RecIssNo=@RepairNo "
            End If
            Str = Str & " order by RDate,RecIssNo"
            Dim Con As New SqlConnection(TranStr)
            Con.Open()
            Dim Ds As New DataSet
            Dim Da As New SqlDataAdapter(Str, Con)
            Da.SelectCommand.Parameters.AddWithValue("@CusCode", Val(TxtCusCode.Text))
            Da.SelectCommand.Parameters.AddWithValue("@RepairNo", Val(RepairNo))
            Da.Fill(Ds, "SKSalProduct" & Node_ID)
            Con.Close()
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSalProduct" & Node_ID)
            ' Columns 15 through the second-to-last are hidden. The last column, Lwt, stays
            ' visible.
            For I As Integer = 15 To .Cols.Count - 2
                .Cols(I).Visible = False
            Next
            ' Column 0 (SNo) is numbered 1, 2, 3 and so on.
            For I As Integer = 1 To .Rows.Count - 1
                .Item(I, 0) = I
            Next
            CboSASubName.Focus()
        End With
    End Sub

End Class
