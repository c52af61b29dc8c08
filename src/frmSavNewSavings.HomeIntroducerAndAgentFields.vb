' Handles focus colouring and Enter-key navigation for the home-collection, introducer and agent
' fields of the new-savings form. Each field calls BackColorSk with 1 when it gets focus and with
' 0 when it loses it. On Enter, cbohome and CboIntroducer pick the next control from the company
' code in COMPCODE. For some codes they call another field's KeyDown handler directly with E1,
' which runs that field's Enter logic and skips it. cbohome sets its default value only when
' EntMode is 1, and F1 reloads the introducer list from Customer.
Option Strict Off
Option Explicit On
Imports System.data.SqlClient

Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form
    '1.ADD
    '2.EDIT
    Private Sub TxtRecNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtRecNo.Leave
        ' Passing 0 undoes the highlight that the Enter handlers set with 1.
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtRemarks_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtRemarks.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub TxtWeight_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtWeight.KeyPress
        ' Marking every key as handled throws away all typed characters, so TxtWeight can only be
        ' filled by code.
        eventArgs.Handled = True
    End Sub
    Private Sub TxtWeight_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtWeight.Leave
        BackColorSk(eventSender, 0)
    End Sub
    Private Sub cbohome_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbohome.Enter
        BackColorSk(eventSender, 1)
        ' Defaults apply only when EntMode is 1, so a record opened with any other mode keeps its
        ' stored value.
        If EntMode = 1 Then
            ' The default is the second list item (index 1), so the combo must hold at least two
            ' items or this line throws.
            cbohome.Text = cbohome.Items.Item(1)
            If UCase(Trim(SKPARAMCONTROL("SAVINGSNEWHOMECOLLECTION", "ParamText"))) = "Y" Then cbohome.Text = "YES"
            ' The scheme code is the text after the first backtick in CboScheme, e.g. "Gold`12"
            ' gives InStr 5, Mid from 6, so "12" and then Val gives 12. With no backtick, InStr is
            ' 0, Mid returns the whole text, and Val parses its leading digits or returns 0.
            Dim woApp As SqlDataReader = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
            If woApp.Read Then
                ' The scheme's HomeColl is checked last, so an "N" there overrides a "Y"
                ' parameter. A null HomeColl leaves the earlier default in place.
                If woApp("HomeColl") Is DBNull.Value = False Then
                    If UCase(Trim(woApp("HomeColl"))) = "N" Then cbohome.Text = "NO"
                End If
            End If
        End If
    End Sub
    Private Sub cbohome_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cbohome.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = Keys.Enter Then
            ' Blank text only shows a message and focus stays on the combo.
            If Trim(cbohome.Text) = "" Then
                MsgBox("Select Home Type")
            ElseIf UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" Or UCase(Trim(COMPCODE)) = "SRR87" Or UCase(Trim(COMPCODE)) = "SRR88" Or UCase(Trim(COMPCODE)) = "SRRAX" Or UCase(Trim(COMPCODE)) = "SRRAY" Then
                cboAgent.Focus()
            ElseIf UCase(Trim(cbohome.Text)) = "NO" Then
                ' When NO is chosen for these codes, the collection type is forced to MONTHLY. Its
                ' Enter handling then runs through E1, so the user never stops on that field.
                If UCase(Trim(COMPCODE)) = "SRR95" Or UCase(Trim(COMPCODE)) = "SRR96" Or UCase(Trim(COMPCODE)) = "SRR97" Or UCase(Trim(COMPCODE)) = "SRRAJ" Or UCase(Trim(COMPCODE)) = "SRRAS" Or UCase(Trim(COMPCODE)) = "SRR99" Or UCase(Trim(COMPCODE)) = "SRRAA" Or UCase(Trim(COMPCODE)) = "SRR09" Or UCase(Trim(COMPCODE)) = "SRR13" Or UCase(Trim(COMPCODE)) = "SRR14" Or UCase(Trim(COMPCODE)) = "SRR15" Or UCase(Trim(COMPCODE)) = "SRR16" Or UCase(Trim(COMPCODE)) = "SRR17" Or UCase(Trim(COMPCODE)) = "SRR18" Or UCase(Trim(COMPCODE)) = "SRR19" Or UCase(Trim(COMPCODE)) = "SRR20" Or UCase(Trim(COMPCODE)) = "SRR21" Or UCase(Trim(COMPCODE)) = "SRR22" Or UCase(Trim(COMPCODE)) = "SRR23" Or UCase(Trim(COMPCODE)) = "SRR72" Or UCase(Trim(COMPCODE)) = "SRRAT" Then
                    cbocollectiontype.Text = "MONTHLY"
                    cbocollectiontype_KeyDown(cbocollectiontype, E1)
                ElseIf UCase(Trim(COMPCODE)) = "SRR52" Then
                    cbocollectiontype.Text = "MONTHLY"
                    cbocollectiontype_KeyDown(cbocollectiontype, E1)
                ElseIf UCase(Trim(COMPCODE)) = "SRRB8" Or UCase(Trim(COMPCODE)) = "SRRC7" Or UCase(Trim(COMPCODE)) = "SRRD4" Or UCase(Trim(COMPCODE)) = "SRRC9" Or UCase(Trim(COMPCODE)) = "SRRB1" Or UCase(Trim(COMPCODE)) = "SRRC4" Or UCase(Trim(COMPCODE)) = "SRRB7" Or UCase(Trim(COMPCODE)) = "SRRB2" Or UCase(Trim(COMPCODE)) = "SRRD8" Or UCase(Trim(COMPCODE)) = "SRRE5" Or UCase(Trim(COMPCODE)) = "SRRE1" Or UCase(Trim(COMPCODE)) = "IIIII" Or UCase(Trim(COMPCODE)) = "RRRRR" Or UCase(Trim(COMPCODE)) = "JJJJJ" Or UCase(Trim(COMPCODE)) = "SRRD9" Or UCase(Trim(COMPCODE)) = "SRRB6" Or UCase(Trim(COMPCODE)) = "SRRP0" Or UCase(Trim(COMPCODE)) = "SRRA4" Or UCase(Trim(COMPCODE)) = "SRRE8" Or UCase(Trim(COMPCODE)) = "SRRH0" Or UCase(Trim(COMPCODE)) = "SRRI0" Or UCase(Trim(COMPCODE)) = "SRRC8" Or UCase(Trim(COMPCODE)) = "SRR83" Then
                    cboAgent.Focus()
                Else
                    ' All other codes let the user choose the collection type after NO.
                    cbocollectiontype.Focus()
                End If
            Else
                ' Any value other than NO goes to the agent field.
                cboAgent.Focus()
            End If
        End If
    End Sub
    Private Sub cbohome_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbohome.Leave
        BackColorSk(eventSender, 0)
    End Sub
    ''' <summary>
    ''' No Handles clause is attached. It forwards the click to CmdAdd_Click with the button as
    ''' sender.
    ''' </summary>
    Private Sub LblAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        CmdAdd_Click(CmdAdd, eventArgs)
    End Sub
    Private Sub LblExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        CmdExit_Click(CmdExit, eventArgs)
    End Sub
    Private Sub CboIntroducer_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboIntroducer.Enter
        BackColorSk(eventSender, 1)
    End Sub
    Private Sub CboIntroducer_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboIntroducer.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = Keys.Enter Then
            ' For these codes, Enter runs TxtIntAmount's own Enter logic instead of just focusing
            ' it. SRR52 and the next list do the same.
            If UCase(Trim(COMPCODE)) = "SRR95" Or UCase(Trim(COMPCODE)) = "SRR96" Or UCase(Trim(COMPCODE)) = "SRR97" Or UCase(Trim(COMPCODE)) = "SRRAJ" Or UCase(Trim(COMPCODE)) = "SRRAS" Or UCase(Trim(COMPCODE)) = "SRR99" Or UCase(Trim(COMPCODE)) = "SRRAA" Or UCase(Trim(COMPCODE)) = "SRR09" Or UCase(Trim(COMPCODE)) = "SRR13" Or UCase(Trim(COMPCODE)) = "SRR14" Or UCase(Trim(COMPCODE)) = "SRR15" Or UCase(Trim(COMPCODE)) = "SRR16" Or UCase(Trim(COMPCODE)) = "SRR17" Or UCase(Trim(COMPCODE)) = "SRR18" Or UCase(Trim(COMPCODE)) = "SRR19" Or UCase(Trim(COMPCODE)) = "SRR20" Or UCase(Trim(COMPCODE)) = "SRR21" Or UCase(Trim(COMPCODE)) = "SRR22" Or UCase(Trim(COMPCODE)) = "SRR23" Or UCase(Trim(COMPCODE)) = "SRR72" Or UCase(Trim(COMPCODE)) = "SRRAT" Then
                TxtIntAmount_KeyDown(TxtIntAmount, E1)
            ElseIf UCase(Trim(COMPCODE)) = "SRR52" Then
                TxtIntAmount_KeyDown(TxtIntAmount, E1)
            ElseIf UCase(Trim(COMPCODE)) = "SRRB8" Or UCase(Trim(COMPCODE)) = "SRRC7" Or UCase(Trim(COMPCODE)) = "SRRD4" Or UCase(Trim(COMPCODE)) = "SRRC9" Or UCase(Trim(COMPCODE)) = "SRRB1" Or UCase(Trim(COMPCODE)) = "SRRC4" Or UCase(Trim(COMPCODE)) = "SRRB7" Or UCase(Trim(COMPCODE)) = "SRRB2" Or UCase(Trim(COMPCODE)) = "SRRD8" Or UCase(Trim(COMPCODE)) = "SRRE5" Or UCase(Trim(COMPCODE)) = "SRRE1" Or UCase(Trim(COMPCODE)) = "IIIII" Or UCase(Trim(COMPCODE)) = "RRRRR" Or UCase(Trim(COMPCODE)) = "JJJJJ" Or UCase(Trim(COMPCODE)) = "SRRD9" Or UCase(Trim(COMPCODE)) = "SRRB6" Or UCase(Trim(COMPCODE)) = "SRRP0" Or UCase(Trim(COMPCODE)) = "SRRA4" Or UCase(Trim(COMPCODE)) = "SRRE8" Or UCase(Trim(COMPCODE)) = "SRRH0" Or UCase(Trim(COMPCODE)) = "SRRI0" Or UCase(Trim(COMPCODE)) = "SRRC8" Or UCase(Trim(COMPCODE)) = "SRR83" Then
                TxtIntAmount_KeyDown(TxtIntAmount, E1)
            Else
                ' Other codes only move focus, and the user presses Enter on TxtIntAmount
                ' themselves.
                TxtIntAmount.Focus()
            End If
        ElseIf KeyCode = Keys.F1 Then
            ' F1 rebuilds the list. These codes list STAFF customers and the rest list INTRODUCER
            ' customers, both skipping rows whose de is 'Y' and sorted by name.
            If UCase(Trim(COMPCODE)) = "SRRD8" Or UCase(Trim(COMPCODE)) = "SRRE5" Or UCase(Trim(COMPCODE)) = "SRRE1" Or UCase(Trim(COMPCODE)) = "IIIII" Or UCase(Trim(COMPCODE)) = "RRRRR" Or UCase(Trim(COMPCODE)) = "JJJJJ" Or UCase(Trim(COMPCODE)) = "SRRD9" Then
                ' FillComboBox returns the combo it filled, and that result is assigned back to
                ' CboIntroducer.
                CboIntroducer = FillComboBox(CboIntroducer, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and isnull(category,'')='STAFF'  order by CusName", MainCon, "NONE")
            Else
                CboIntroducer = FillComboBox(CboIntroducer, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and isnull(category,'')='INTRODUCER'  order by CusName", MainCon, "NONE")
            End If
        End If
    End Sub
    Private Sub txtAgentCode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode

        If KeyCode = Keys.Enter Then
            ' When EntMode is 2, TxtAmount is reset from EAmount before it takes focus.
            If EntMode = 2 Then TxtAmount.Text = EAmount
            TxtAmount.Focus()
        End If
    End Sub

End Class
