' Resets the smith receipt form for a new entry and keeps its grids and total boxes in step.
' RadioNew_Click clears the header fields, loads the latest session date and the next receipt
' number from the database, fills the metal list, checks the login, and then calls CLS to rebuild
' the grid headers. CalC adds up the visible rows of Msf into the summary text boxes. Msf_Click
' shows only the MsfDetails rows linked to the selected Msf line, and SnoFill renumbers visible
' rows. The column positions set in CLS are the ones CalC and Msf_Click read, so they must change
' together.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic

Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        ' Set first, so the mode is already 1 even when the login check below leaves the sub
        ' early.
        EntMode = 1
        TxtRate.Text = ""
        TxtOpAmt.Text = ""
        TxtOpWeight.Text = ""
        TxtTotalAmt.Text = ""
        MsfShow.Visible = False
        IntLineSet = 0
        TxtRemarks.Text = ""
        CmbParty.Text = ""
        TxtSearchParty.Text = ""
        MsfFilters.Visible = False
        LstAddress.Items.Clear()
        Dim RdAcc As SqlDataReader
        ' Max without Group By always returns one row, so an empty DateSession table comes back as
        ' a null Dates value. The inner check handles that case, not the Read test.
        RdAcc = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If RdAcc.Read = True Then
            If Trim(RdAcc("Dates") & "") <> "" Then
                ' The date is formatted to a string and then converted back when it is assigned to
                ' the picker's Value.
                DtpBillDate.Value = Format(RdAcc("Dates"), "dd/MMM/yyyy")
            Else
                MsgBox("Date Session Failed")
            End If
        Else
            MsgBox("Date Session Failed")
        End If
        ' The reader is closed before the next query on TranCon, because a SqlConnection normally
        ' allows only one open reader at a time.
        If Not RdAcc.IsClosed Then RdAcc.Close()
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        ' Starts at 0, so a missing BControl row or a null SuspIssNo still gives receipt number 1
        ' after the increment below.
        TxtRecIssNo.Text = 0
        Dim RdRec As SqlDataReader
        RdRec = SKDATA("Select SuspIssNo from BControl", TranCon)
        If RdRec.Read = True Then
            If Not RdRec("SuspIssNo") Is DBNull.Value Then
                TxtRecIssNo.Text = "" & Val(RdRec("SuspIssNo"))
            End If
        End If
        If Not RdRec.IsClosed Then RdRec.Close()
        ' Next number is the stored one plus one. For example, SuspIssNo 57 shows 58, and none
        ' shows 1.
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        ' Leaving here skips CLS, so without a login the grids keep their earlier contents and
        ' focus does not move.
        If Trim(lblUserName.Text) = "" Then
            MsgBox("Kindly Valid Login")
            Exit Sub
        End If
        CLS()
        CboMetal.Focus()
    End Sub

    Private Sub CalC()
        'SMITH SELECT AMOUNT SHOW IN TEXTBOX
        With Msf
            Dim i As Integer = 0
            ' Every total is blanked first, because the boxes act as running accumulators through
            ' Val. Without this, a repeat call would add onto the old totals.
            TxtQty.Text = "" : TxtGrsWt.Text = "" : TxtStnWt.Text = "" : TxtNetWt.Text = "" : TxtWastage.Text = ""
            TxtTotWt.Text = "" : TxtPuritys.Text = "" : TxtWasP.Text = "" : TxtNTPurity.Text = "" : TxtPureWt.Text = ""
            TxtMC.Text = "" : TxtStoneAmt.Text = "" : TxtHM.Text = ""
            ' Row 0 is the header row, so summing starts at row 1.
            For i = 1 To .Rows.Count - 1
                ' Hidden rows are left out. Purity columns 8 to 10 are not summed, so TxtPuritys,
                ' TxtWasP and TxtNTPurity stay blank. Example: visible gross weights 1.5 and 2.25
                ' give "3.750".
                If .Rows(i).Visible = True Then
                    TxtQty.Text = Val(TxtQty.Text) + Val(.Item(i, 2) & "")
                    TxtGrsWt.Text = Format(Val(TxtGrsWt.Text) + Val(.Item(i, 3) & ""), "0.000")
                    TxtStnWt.Text = Format(Val(TxtStnWt.Text) + Val(.Item(i, 4) & ""), "0.000")
                    TxtNetWt.Text = Format(Val(TxtNetWt.Text) + Val(.Item(i, 5) & ""), "0.000")
                    TxtWastage.Text = Format(Val(TxtWastage.Text) + Val(.Item(i, 6) & ""), "0.000")
                    TxtTotWt.Text = Format(Val(TxtTotWt.Text) + Val(.Item(i, 7) & ""), "0.000")
                    TxtPureWt.Text = Format(Val(TxtPureWt.Text) + Val(.Item(i, 11) & ""), "0.000")
                    TxtMC.Text = Format(Val(TxtMC.Text) + Val(.Item(i, 12) & ""), "0.00")
                    TxtStoneAmt.Text = Format(Val(TxtStoneAmt.Text) + Val(.Item(i, 13) & ""), "0.00")
                    TxtHM.Text = Format(Val(TxtHM.Text) + Val(.Item(i, 14) & ""), "0.00")
                End If
            Next
        End With
    End Sub

    Private Sub CLS()
        cuscode = 0
        'BillMaster variable Reset
        OrderNo = ""
        StrDueDate = ""

        MsfFilters.Visible = False
        'Master Variable Reset
        With Msf
            ' Setting Rows.Count to 1 drops every data row and leaves only the header row, which
            ' the lines below relabel.
            .Cols.Count = 24
            .Rows.Count = 1 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "S.No"
            .Cols(0).Width = 50
            ' The product cell is edited through the CboSASubName combo.
            .Item(.Row, 1) = "Product" : .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Qty"
            .Cols(2).Width = 50
            .Item(.Row, 3) = "GrossWt"
            .Cols(3).Width = 75
            .Item(.Row, 4) = "StoneWt"
            .Cols(4).Width = 60
            .Item(.Row, 5) = "NetWt"
            .Cols(5).Width = 75
            .Item(.Row, 6) = "Wastage"
            .Cols(6).Width = 75
            .Item(.Row, 7) = "TotalWt"
            .Cols(7).Width = 75
            .Item(.Row, 8) = "Purity"
            .Cols(8).Width = 50
            .Item(.Row, 9) = "Was%"
            .Cols(9).Width = 50
            .Item(.Row, 10) = "Nt Purity"
            .Cols(10).Width = 50
            .Item(.Row, 11) = "PureWt"
            .Cols(11).Width = 75
            .Item(.Row, 12) = "MC"
            .Cols(12).Width = 60
            .Item(.Row, 13) = "StnAmount"
            .Cols(13).Width = 75
            .Item(.Row, 14) = "HM"
            .Cols(14).Width = 60
            .Item(.Row, 15) = "MU" : .Cols(15).Visible = False
            .Item(.Row, 16) = "SubCode" : .Cols(16).Visible = False
            .Item(.Row, 17) = "SubCode" : .Cols(17).Visible = False
            .Item(.Row, 18) = "CategoryCode" : .Cols(18).Visible = False
            .Item(.Row, 19) = "PurAcCode" : .Cols(19).Visible = False
            .Item(.Row, 20) = "Metal" : .Cols(20).Visible = False
            ' Hidden column 21 holds the line key that Msf_Click compares with column 1 of
            ' MsfDetails.
            .Item(.Row, 21) = "Intlineset" : .Cols(21).Visible = False
            .Item(.Row, 22) = "OrderNo" : .Cols(22).Width = 150
            .Item(.Row, 23) = "OrdLine" : .Cols(23).Width = 60
        End With

        'Stone & Charges
        With MsfDetails
            .Rows.Count = 1 : .Row = .Rows.Count - 1
            .Cols.Count = 17
            .Item(.Row, 0) = "S.No"
            .Cols(0).Width = 50
            ' The hidden RNo column ties each stone or charge row to its Msf line through Msf
            ' column 21.
            .Item(.Row, 1) = "RNo" : .Cols(1).Visible = False
            .Item(.Row, 2) = "Size"
            .Cols(2).Width = 50
            .Item(.Row, 3) = "Range"
            .Cols(3).Width = 50
            .Item(.Row, 4) = "Qty"
            .Cols(4).Width = 50
            .Item(.Row, 5) = "NetWt"
            .Cols(5).Width = 75
            .Item(.Row, 6) = "Method"
            .Cols(6).Width = 90
            .Cols(6).Editor = CboMethod
            .Cols(6).AllowEditing = False
            .Item(.Row, 7) = "Was%"
            .Cols(7).Width = 50
            .Item(.Row, 8) = "FixWas"
            .Cols(8).Width = 60
            .Item(.Row, 9) = "PgmMc"
            .Cols(9).Width = 60
            .Item(.Row, 10) = "PcMc"
            .Cols(10).Width = 60
            .Item(.Row, 11) = "DirPgm"
            .Cols(11).Width = 60
            .Item(.Row, 12) = "Purity"
            .Cols(12).Width = 60
            .Item(.Row, 13) = "Wastage"
            .Cols(13).Width = 60
            .Item(.Row, 14) = "MC"
            .Cols(14).Width = 60
            .Item(.Row, 15) = "HM"
            .Cols(15).Width = 60
            .Item(.Row, 16) = "HmCharge"
            .Cols(16).Width = 75
        End With

        ' Same 17 header labels as MsfDetails, but no widths, editors or hidden columns are set
        ' here.
        With MsfSmithTrans
            .Rows.Count = 1 : .Row = .Rows.Count - 1
            .Cols.Count = 17
            .Item(.Row, 0) = "S.No"
            .Item(.Row, 1) = "RNo"
            .Item(.Row, 2) = "Size"
            .Item(.Row, 3) = "Range"
            .Item(.Row, 4) = "Qty"
            .Item(.Row, 5) = "NetWt"
            .Item(.Row, 6) = "Method"
            .Item(.Row, 7) = "Was%"
            .Item(.Row, 8) = "FixWas"
            .Item(.Row, 9) = "MCGm"
            .Item(.Row, 10) = "MCPcs"
            .Item(.Row, 11) = "DirPgm"
            .Item(.Row, 12) = "Purity"
            .Item(.Row, 13) = "Wastage"
            .Item(.Row, 14) = "MC"
            .Item(.Row, 15) = "HM"
            .Item(.Row, 16) = "HmCharge"
        End With
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        With MsfDetails
            Dim i As Integer = 0
            For i = 1 To .Rows.Count - 1
                ' Val turns blanks into 0, so detail rows with an empty RNo also match a selected
                ' line whose column 21 is empty. Example: selecting a line keyed 3 shows only the
                ' detail rows with RNo 3.
                If Val(.Item(i, 1) & "") = Val(Msf.Item(Msf.Row, 21) & "") Then
                    .Rows(i).Visible = True
                Else
                    .Rows(i).Visible = False
                End If
            Next
        End With
    End Sub

    Private Sub Msf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.DoubleClick
        ' The double-click is handed to the mouse double-click handler, so both events run the
        ' same code.
        Msf_MouseDoubleClick(Msf, e)
    End Sub

    Private Sub SnoFill(ByVal MsfFill As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim i, Sno As Integer
        Sno = 0 : i = 0
        Dim WasP As Double = 0
        With MsfFill
            ' Only visible rows get consecutive serials starting at 1. Hidden rows keep whatever
            ' number they had before.
            For i = 1 To .Rows.Count - 1
                If .Rows(i).Visible = True Then
                    Sno = Sno + 1 : .Item(i, 0) = Sno
                End If
            Next
            ' Afterwards the cursor moves to the last row's product column and focus goes to the
            ' grid.
            .Row = .Rows.Count - 1 : .Col = 1 : .Focus()
        End With
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
    End Sub
End Class
