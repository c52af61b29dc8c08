' Drives keyboard flow through the receipt header: a receipt type in cboOnlineType, then a branch
' in CboToBranch, then a dependent branch list in CboBranch, then a bill number that enables
' CmdView. Enter on the receipt type makes sure CboToBranch holds a list and moves focus there.
' Enter on CboToBranch reads the numeric branch code after the backtick in its text and fills
' CboBranch with the branches allowed for that code and receipt type, then opens its drop-down.
' Every list comes from the Branch table through FillComboBox1 on Maincon, shaped by compcode,
' HeadOffice, DefaultBranch and the MULTYBRANCHCODE parameter.
Imports System.Math
Imports System.Data.SqlClient
Partial Public Class FrmJewelleryBranchReceiptsTaged
    Inherits System.Windows.Forms.Form

    Dim SALES As Boolean
    ''' <summary>
    ''' Cleared each time Enter is pressed on the receipt type.
    ''' </summary>
    Friend WithEvents LblProcessing As System.Windows.Forms.Label


    Private Sub CmbPartyP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyP.Leave
        ' BackColorSk is called with 0 on Leave and with 1 on Enter throughout these handlers.
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbPartyP_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyP.SelectedIndexChanged
    End Sub

    Private Sub CboToBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboToBranch.KeyDown
        If e.KeyCode = 13 Then

            ' The code is whatever follows the first backtick, read by Val. For "MAIN`2" InStr
            ' gives 5, Mid starts at 6 and yields 2. With no backtick InStr is 0 and Mid reads the
            ' whole text, so a name with no leading digits gives 0 and is rejected here before any
            ' list is filled.
            If Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 0 Then MsgBox("Invalid Branch Selection") : Exit Sub

            ' For these company codes CboBranch is limited to fixed branch pairings per receipt
            ' type. Receipt types not named below leave CboBranch as it was. Other companies take
            ' the Else path, which offers every other active branch.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRR18" Then

                If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                    ' A consignment return is accepted only from branch 2 and then offers only
                    ' branch 8. Consignment sales mirror this, with 8 offering only 2.
                    If Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 2 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE =8 ORDER BY NAME", Maincon, "", 1)
                    Else
                        MsgBox("CONSIGNMENT SALES RETURN Not Allowed") : Exit Sub
                    End If
                ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                    If Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 8 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE =2 ORDER BY NAME", Maincon, "", 1)

                    Else
                        MsgBox("CONSIGNMENT SALES Not Allowed") : Exit Sub
                    End If

                End If

                ' Inward receipts map each code to its partner branches: 2 offers 5 and 8, 5
                ' offers 2 and 8, and 8 offers 2 and 5. Codes 1 and 4 are accepted but leave
                ' CboBranch unchanged. Any unlisted code shows a mismatch message and exits before
                ' focus moves.
                If UCase(Trim(cboOnlineType.Text)) = "INWARD" Then

                    If Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 1 Then

                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 4 Then
                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 2 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(5,8) ORDER BY NAME", Maincon, "", 1)


                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 5 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(2,8) ORDER BY NAME", Maincon, "", 1)

                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 8 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(2,5) ORDER BY NAME", Maincon, "", 1)

                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 8 Or Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 3 Or Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 6 Then
                        ' Reached only for 3 or 6, because 8 is matched by the case above. The NOT
                        ' IN removes the selected code, so 3 offers 6 and 8, and 6 offers 3 and 8.
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(3,6,8) and BranchCode not in(" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ") ORDER BY NAME", Maincon, "", 1)

                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 104 Then
                        ' 102 and 104 each offer only the other.
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(102) and BranchCode not in(" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ") ORDER BY NAME", Maincon, "", 1)

                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 102 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(104) and BranchCode not in(" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ") ORDER BY NAME", Maincon, "", 1)

                    Else
                        MsgBox("Branch Issue MisMatch") : Exit Sub
                    End If
                End If
            Else

                ' Offers every branch not marked inactive, except the chosen code and except the
                ' MULTYBRANCHCODE list, or DefaultBranch when that parameter is blank. The
                ' parameter text goes into the IN list as is, so it has to be a comma-separated
                ' list of codes for the query to run.
                CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where isnull(Active,'') <>'N' and  " _
                                & "BRANCHCODE NOT IN(" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ") and BranchCode not in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ORDER BY NAME", Maincon, "", 1)

            End If


            ' Focus is set before F4 is sent, because SendKeys targets the focused control; F4
            ' then opens CboBranch's drop-down on the preselected first entry.
            If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
            CboBranch.Focus()


            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            ' And binds tighter than Or, so each key is paired with its own Alt check. This makes
            ' Alt+1 on either the main row or the keypad reload CboToBranch.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then

                ' Offers the MULTYBRANCHCODE branches plus DefaultBranch, or only DefaultBranch
                ' when the parameter is blank.
                CboToBranch = FillComboBox1(CboToBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", Maincon, "", 1)

            Else
                ' Outside head office, only the active branch whose compcode matches the current
                ' one is offered. Quotes in compcode are doubled so the SQL literal stays intact.
                ' Head office sees all active branches.
                If Not HeadOffice Then

                    CboToBranch = FillComboBox1(CboToBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", Maincon, "", 1)


                Else
                    CboToBranch = FillComboBox1(CboToBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", Maincon, "", 1)

                End If
            End If

            If CboToBranch.Items.Count > 0 Then CboToBranch.Text = CboToBranch.Items(0)

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 loads the parameter list or DefaultBranch without the active filter used by
            ' Alt+1. It also leaves the current text as it is rather than picking the first item.
            CboToBranch = FillComboBox1(CboToBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", Maincon, "", 1)

        End If
    End Sub

    Private Sub CboToBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboToBranch.SelectedIndexChanged

    End Sub
    Private Sub TxtBags_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBags.TextChanged

    End Sub

    Private Sub CboFormType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboFormType.SelectedIndexChanged

    End Sub
    Private Sub cboOnlineType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOnlineType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub cboOnlineType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboOnlineType.KeyDown
        If e.KeyCode = 13 Then
            ' When no branch is chosen yet, CboToBranch is seeded with the same list F1 uses and
            ' its first entry. This happens before the receipt type is checked, so it runs even
            ' when that check then stops.
            If Trim(CboToBranch.Text) = "" Then
                CboToBranch = FillComboBox1(CboToBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", Maincon, "", 1)

                If CboToBranch.Items.Count > 0 Then CboToBranch.Text = CboToBranch.Items(0)
            End If

            LblProcessing.Text = ""
            If Trim(cboOnlineType.Text) = "" Then MsgBox("Invalid Receipt Type") : Exit Sub

            ' Enter on CboToBranch is what builds CboBranch, so the receipt type must already be
            ' set when focus arrives there.
            CboToBranch.Focus()


        End If
    End Sub

    Private Sub cboOnlineType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOnlineType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillNo.KeyDown
        ' Enter here enables CmdView and moves focus onto it.
        If e.KeyCode = 13 Then CmdView.Enabled = True : CmdView.Focus()
    End Sub

    Private Sub TxtBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtBillNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.TextChanged

    End Sub
    Private Sub cboOnlineType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOnlineType.SelectedIndexChanged

    End Sub

End Class
