' Prepares the smith details form when it loads: sizes it, fills the metal, transaction type,
' branch, category and ledger pickers from the main and transaction databases, and applies
' per-company defaults. The branch query is chosen by the company code and the HeadOffice flag,
' and some company codes also preselect the VENDOR category and the default branch. The ledger
' list is filled last because its filter reads the category text set earlier in the method.
Imports System.Math
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Object


Partial Public Class FrmSmithDetails
    Inherits System.Windows.Forms.Form


    Private Sub FrmSmithDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        ' KeyPreview lets the form see key presses before the focused control does.
        Me.KeyPreview = True
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")

        ' Each item is a display name and a two-letter code separated by a backtick, so code that
        ' reads the selection can split on that character.
        With CboTranType
            .Items.Clear()
            .Items.Add("OTHERS`OT")
            .Items.Add("PURCHASE`PU")
            .Items.Add("PURCHASE RETURN`PR")
            .Items.Add("CREDIT NOTE`CN")
            .Items.Add("SALES`SA")
            .Items.Add("REPAIR`RE")
            .Items.Add("APPROVAL`AP")
            .Items.Add("MANUFACTURING`MF")
            .Items.Add("BRANCH`BR")
        End With
        If UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "NNNNN" Then
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
        ElseIf UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
            ' The IN list comes from the MULTYBRANCHCODE parameter text; when that is blank, only
            ' the numeric default branch is used, so a DefaultBranch of 3 gives BranchCode in(3).
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim$(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim$(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
        ElseIf UCase(Trim(compcode)) = "SRR18" Then
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
        Else
            ' When HeadOffice is False, only the branch whose compcode matches this company is
            ' listed; head office sees every active branch.
            If HeadOffice = False Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            End If
        End If
        CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            CboCategory.Text = "VENDOR"
            With CboBranch
                For I As Integer = 0 To .Items.Count - 1
                    ' Item text is name, backtick, code, and the part after the backtick is
                    ' compared as a number, so an item "MAIN`3" is checked when DefaultBranch is
                    ' 3.
                    If Val(Trim(Mid(CboBranch.Items(I).Text, InStr(Trim(CboBranch.Items(I).Text), "`") + 1))) = Val(DefaultBranch) Then .Items(I).Checked = True
                Next
            End With
        End If
        ' With no category chosen, ledgers whose category contains SMITH, VENDOR or DEALER are
        ' listed; otherwise only the exact category is listed, with single quotes doubled for the
        ' SQL literal.
        CmbLedger = FillComboBoxSet1(CmbLedger, "select (select CusName from " & MAINDB & ".dbo.customer where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster a where isnull(de,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", " and (isnull(A.Category,'') like '%SMITH%' or isnull(A.Category,'') like '%VENDOR%' or isnull(A.Category,'') like '%DEALER%') ", " and isnull(a.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By Name", TranCon, "", 1)
        CboCategory.Focus()
    End Sub


End Class
