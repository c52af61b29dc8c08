' Resets the new-savings entry form so a fresh entry can begin. The Add handler hides the payment
' frames and clears the payment, ID and nominee fields. It rebuilds the grid and list headers,
' loads the session date, and then calls emp. emp fills the branch, cash counter, scheme and
' customer lists, sets the gold and silver rates and applies the user's permissions. The date must
' be in DtpRecDate before emp runs, because emp formats that date to fetch the rates. cmdPwdClear
' undoes the user part by clearing the operator and disabling the master panel and date picker,
' which only emp enables again, and only for a nonzero user code.
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the form into new-entry mode (EntMode = 1); if the latest session date cannot be read,
    ''' the form closes before emp is reached, so the lists and rates stay unloaded.
    ''' </summary>
    Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim _RsTemp As SqlClient.SqlDataReader = Nothing
        FrameView.Visible = False
        SavingsAuto = False
        PanelColMode.Visible = False
        FrameBank.Visible = False
        FrameCreditCard.Visible = False
        MsfAdvance.Visible = False
        TxtCreditCard.Text = ""
        TxtCreditCardAmt.Text = ""
        TxtCreditCardCharges.Text = ""
        TxtCreditCardNo.Text = ""
        TxtCardDet.Text = ""
        TxtCreditCardTotAmt.Text = ""
        TxtCreditCardTotNos.Text = ""
        ' Cutting Msf to one row leaves only the header, dropping any instalment rows from an
        ' earlier entry; column 3 stays in place but hidden, so Amount through Ins_No keep indices
        ' 4 to 7.
        With Msf
            .Rows.Count = 1
            .Cols.Count = 8
            .Row = .Rows.Count - 1
            .Item(0, 0) = "Sno"
            .Cols(0).Width = 80
            .Item(0, 1) = "Date"
            .Cols(1).Width = 110
            .Item(0, 2) = "RecNo"
            .Cols(2).Width = 100
            .Item(0, 3) = "Empty"
            .Cols(3).Visible = False
            .Item(0, 4) = "Amount"
            .Cols(4).Width = 125
            .Item(0, 5) = "Rate"
            .Cols(5).Width = 100
            .Item(0, 6) = "Weight"
            .Cols(6).Width = 125
            .Item(0, 7) = "Ins_No"
            .Cols(7).Width = 80
        End With

        ' The leading blank item lets each combo start with no choice selected; CboRemain is set
        ' to that blank item explicitly.
        With CboRemain
            .Items.Clear()
            .Items.Add("")
            .Items.Add("YES")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        With TxtIDProof
            .Items.Clear()
            .Items.Add("")
            .Items.Add("VOTER ID")
            .Items.Add("RATION CARD")
            .Items.Add("AADHAR CARD")
            .Items.Add("PAN CARD")
            .Items.Add("DRIVING LICENSE")
            .Items.Add("PASSPORT")
            .Text = ""
        End With
        With CboNomineeType
            .Items.Clear()
            .Items.Add("")
            .Items.Add("FATHER")
            .Items.Add("MOTHER")
            .Items.Add("HUSBAND")
            .Items.Add("WIFE")
            .Items.Add("SON")
            .Items.Add("DAUGHTER")
            .Text = ""
        End With
        ' ListView.Clear removes columns as well as items, so the columns added here do not pile
        ' up over repeated clicks; this list and LstBank use the same 13-column layout, including
        ' a zero-width CardCode column that holds a value without showing it.
        With LstCreditCard
            .Clear()
            .Columns.Add("No", 35, HorizontalAlignment.Right)
            .Columns.Add("CardName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Card_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Card_Date", 80, HorizontalAlignment.Left)
            .Columns.Add("comm%", 75, HorizontalAlignment.Right)
            .Columns.Add("comm", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            .Columns.Add("CardCode", 0, HorizontalAlignment.Right)
            .Columns.Add("CardName", 100, HorizontalAlignment.Right)
        End With

        With LstBank
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("BankName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Chq_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Chq_Date", 80, HorizontalAlignment.Left)
            .Columns.Add("comm%", 75, HorizontalAlignment.Right)
            .Columns.Add("comm", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            .Columns.Add("CardCode", 0, HorizontalAlignment.Right)
            .Columns.Add("CardName", 100, HorizontalAlignment.Right)
        End With
        TxtCash.Text = ""
        TxtAdvance.Text = ""
        ' The advance grid is emptied and cut back to its header row, matching the reset of Msf
        ' above.
        MsfAdvance.Clear()
        MsfAdvance.Rows.Count = 1

        TxtCheque.Text = ""
        TxtCreditCard.Text = ""
        CboRecdType.Text = ""
        EntMode = 1
        LstAll.Enabled = True
        FrameSelfClose.Visible = False
        ' Only project code 1 is checked; the form closes with "Date Session Failed" if no row
        ' comes back or if the max date is null or blank.
        _RsTemp = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If _RsTemp.Read Then
            If Trim(_RsTemp("Dates") & "") <> "" Then
                DtpRecDate.Value = Format(_RsTemp("Dates"), "dd/MMM/yyyy")
            Else
                ' The reader is closed on each failure path before Me.Close, so no open reader is
                ' left on TranCon.
                _RsTemp.Close()
                MsgBox("Date Session Failed")
                Me.Close()
                Exit Sub
            End If
        Else
            _RsTemp.Close()
            MsgBox("Date Session Failed")
            Me.Close()
            Exit Sub
        End If
        ' The success path closes the reader here, after the date has been copied into DtpRecDate.
        _RsTemp.Close()
        ChkGift.Checked = False
        ' New entries default to a new customer, with no gift and with no closed-savings number
        ' carried over.
        ChkNewCustomer.Checked = True
        TxtCloseSavNo.Text = ""
        CboMacSavNo.Text = ""
        CboMacSavNo.Items.Clear()
        TxtIDDetails.Text = ""
        TxtIDProof.Text = ""
        CboBankName.Text = ""
        TxtBankAcNo.Text = ""
        TxtIFSCCode.Text = ""
        TxtNominee.Text = ""
        CboNomineeType.Text = ""

        ' emp runs last because it reads DtpRecDate for the rates and may set focus on LstAll.
        emp()

    End Sub

    ''' <summary>
    ''' emp loads the lookup lists for the current company and node, sets the metal rates, resets
    ''' the item grid and checks the operator's rights.
    ''' </summary>
    Private Sub emp()
        CboStaff.Text = ""
        Dim SrchStr As String = ""

        ' Some company codes are pinned to a fixed branch code (2, 202 or 5); any other company
        ' gets the branch whose row carries its own compcode; trimming and upper-casing make the
        ' match ignore case and outer spaces.
        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Then
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=2", MainCon, "")
        ElseIf UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Then
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=202", MainCon, "")
        ElseIf UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Then
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=5", MainCon, "")
        Else
            ' Doubling single quotes keeps the company code from ending the SQL string literal
            ' early.
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
        End If
        cboAgent.Items.Clear()
        cboAgent.Text = ""
        CboStaff.Text = ""
        ' Cash counters are limited to those tagged with this Node_ID and not marked inactive.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")
        ' The listed codes see schemes newest code first; others are ordered by SchemeOrder (null
        ' counts as 0) and then by name; both queries drop inactive schemes and those with
        ' NewSavAllow 'N'.
        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
            CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'  and isnull(NewSavAllow,'')<>'N' Order By SchemeCode desc", MainCon, "")
        Else
            CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N' and isnull(NewSavAllow,'')<>'N'  order by isnull(SchemeOrder,0),SchemeName", MainCon, "")
        End If
        ' Each combo takes its first item only when it has at least one, so Items(0) is never read
        ' from an empty list.
        If CboCashCounter.Items.Count >= 1 Then CboCashCounter.Text = CboCashCounter.Items(0)
        If CboBranch.Items.Count >= 1 Then CboBranch.Text = CboBranch.Items(0)
        If CboScheme.Items.Count >= 1 Then CboScheme.Text = CboScheme.Items(0)
        ' Each rate comes from bullion for the session date, the purity stored in a parameter, and
        ' a metal flag ("G" or "S"); a missing or non-numeric parameter becomes 0 through Val.
        TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
        TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")

        ' A positive ReturnText loads just that one customer; otherwise customer 1 is loaded only
        ' when LstAll is empty, so an existing list survives a repeated Add.
        If Val(ReturnText) > 0 Then
            SrchStr = "select CusName Name,CusCode Code from Customer where isnull(cusname,'')<>'' and isnull(de,'')<>'Y' and cuscode=" & Val(ReturnText) & " Order By CusName"
            LstAll = FillListView(LstAll, 550, SrchStr, MainCon, "")
        Else
            If LstAll.Items.Count = 0 Then
                SrchStr = "select distinct CusName Name,CusCode Code from Customer where isnull(cusname,'')<>'' and  isnull(de,'')<>'Y' and cuscode=1 Order By CusName"
                LstAll = FillListView(LstAll, 550, SrchStr, MainCon, "")
            End If
        End If
        ' The item grid is reset to a 22-column header row; columns 11 to 15 carry values but are
        ' hidden.
        With C1FlexGrid3
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 22
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Rno"
            .Item(.Row, 1) = "Details"
            .Item(.Row, 2) = "Pieces"
            .Item(.Row, 3) = "GrossWt"
            .Item(.Row, 4) = "LessWt"
            .Item(.Row, 5) = "NetWt"
            .Item(.Row, 6) = "Purity"
            .Item(.Row, 7) = "PureWt"
            .Item(.Row, 8) = "Rate"
            .Item(.Row, 9) = "Amount"
            .Item(.Row, 10) = "BillNo"
            .Item(.Row, 11) = "BillNos"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "YearControl"
            .Cols(12).Visible = False
            .Item(.Row, 13) = "RDate"
            .Cols(13).Visible = False
            .Item(.Row, 14) = "RefNo"
            .Cols(14).Visible = False
            .Item(.Row, 15) = "Branch"
            .Cols(15).Visible = False
            .Item(.Row, 16) = "Metal"
            .Item(.Row, 17) = "StoneCalC"
            .Item(.Row, 18) = "DiaStnWt"
            .Item(.Row, 19) = "DiaStnWtGM"
            .Item(.Row, 20) = "DiaStnWtCt"
            .Item(.Row, 21) = "Sno"
        End With
        ' The operator comes from the main form; a blank or non-numeric code gives Val 0, shows
        ' "Invalid User" and leaves PanelSavMaster as it was, not enabled.
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        If Val(lblUserCode.Text) = 0 Then
            MsgBox("Invalid User")
        Else
            PanelSavMaster.Enabled = True
            ' SK2 decides whether the receipt date can be edited; SK16 is checked twice, once for
            ' visibility and once for access, so ChkRestrict can be shown yet disabled.
            If SKAccess("SK2", Val(lblUserCode.Text)) Then
                DtpRecDate.Enabled = True
            Else
                DtpRecDate.Enabled = False
            End If
            If SKVisible("SK16", Val(lblUserCode.Text)) Then
                ChkRestrict.Visible = True
            Else
                ChkRestrict.Visible = False
            End If
            If SKAccess("SK16", Val(lblUserCode.Text)) Then
                ChkRestrict.Enabled = True
            Else
                ChkRestrict.Enabled = False
            End If
            LstAll.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Logging the operator out disables date editing and the whole master panel until emp accepts
    ''' a valid user again.
    ''' </summary>
    Private Sub cmdPwdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPwdClear.Click
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        DtpRecDate.Enabled = False
        PanelSavMaster.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs each time LstAll gains focus, including when emp focuses it after a valid user check.
    ''' </summary>
    Private Sub LstAll_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAll.Enter
        Call BackColorSk(sender, 1)
    End Sub
End Class
