' Handles keyboard-driven entry of tagged jewellery receipt details. Pressing Enter moves focus
' along a fixed chain of fields: TxtPcs, TxtOrdRepNo, TxtRateId, TxtGrsWt, TxtLessWt, TxtNetWt,
' TxtRate, then TxtTotStWt. Each field highlights itself on entry through BackColorSk. Pressing
' Enter in the lot combo loads that lot's totals and balance through conset. TransferConChks opens
' a second pair of connections by rewriting the main connection string and records success in
' TransferConChk.
Imports System.Data.SqlClient
Partial Public Class FrmJewelleryBranchReceiptsTaged
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These must hold the target server and database names before TransferConChks runs, because
    ''' they replace the server name and the compcode &amp; "MAIN" database name in the main
    ''' connection string.
    ''' </summary>
    Dim TransferMainDB As String
    Dim TransferTranDB As String
    Dim TransferServer As String
    ''' <summary>
    ''' These are written only after the matching Open succeeds, so they hold the strings actually
    ''' in use.
    ''' </summary>
    Dim TransferTranStr As String
    Dim TransferMainStr As String
    ''' <summary>
    ''' Reset to False at the start of every TransferConChks and set True only after both
    ''' connections have opened.
    ''' </summary>
    Dim TransferConChk As Boolean
    ''' <summary>
    ''' Created once with the form and reused; TransferConChks closes them and reopens them with a
    ''' new connection string.
    ''' </summary>
    Dim TransferMainCon As New SqlConnection
    Dim TransferTranCon As New SqlConnection

    Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        ' All six totals are cleared first, so a lot number of zero, or one with no data, leaves
        ' them blank rather than stale.
        If e.KeyCode = Keys.Enter Then
            TxtLotPcs.Text = ""
            TxtLotWt.Text = ""
            TxtPlusPcs.Text = ""
            TxtPlusWt.Text = ""
            TxtBalPcs.Text = ""
            TxtBalWt.Text = ""
            ' Val reads the leading number and gives 0 for non-numeric text, so "12abc" queries
            ' lot 12 and "abc" skips the query.
            If Val(CboLot.Text) > 0 Then
                Dim Data_Reader As SqlDataReader
                ' The rows summed are only those whose de is not 'Y'. Because isnull wraps each
                ' sum, the query returns one row of zeros even when no rows match.
                Data_Reader = conset.SKDATA("select isnull(sum(isnull(Piece,0)),0) Piece,isnull(sum(isnull(GrsWeight,0)),0) GrsWeight,isnull(sum(isnull(NetWeight,0)),0) NetWeight,isnull(sum(isnull(Amount,0)),0)Amount,isnull(sum(isnull(CPiece,0)),0)CPiece,isnull(sum(isnull(CGrsWeight,0)),0)CGrsWeight,isnull(sum(isnull(CNetWeight,0)),0)CNetWeight,isnull(sum(isnull(CAmount,0)),0)CAmount from Lot L where lotno=" & Val(CboLot.Text) & " and isnull(de,'')<>'Y' ", conset.TranCon)
                If Data_Reader.Read Then
                    TxtLotPcs.Text = Data_Reader.Item("Piece")
                    TxtLotWt.Text = Data_Reader.Item("GrsWeight")
                    ' The C columns are taken as the plus quantities and subtracted from the lot
                    ' totals.
                    TxtPlusPcs.Text = Data_Reader.Item("CPiece")
                    TxtPlusWt.Text = Data_Reader.Item("CGrsWeight")
                    ' Example: lot 10 pcs and 50 wt with plus 4 pcs and 20.5 wt gives a balance of
                    ' 6 pcs and 29.5 wt.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                End If
                Data_Reader.Close()
            End If
            ' Focus moves on whether or not the lot had data.
            TxtNode_Id.Focus()
        End If
    End Sub
    Private Sub TxtPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtOrdRepNo.Focus()
        End If
    End Sub
    Private Sub TxtOrdRepNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOrdRepNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdRepNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRateId.Focus()
        End If
    End Sub
    Private Sub TxtRateId_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRateId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateId.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtGrsWt.Focus()
        End If
    End Sub
    Private Sub TxtGrsWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtGrsWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGrsWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero or non-numeric weight clears the field.
            If Val(TxtGrsWt.Text) = 0 Then
                TxtGrsWt.Text = ""
            Else
                ' The value is rounded to two decimals and then shown with three: 12.3456 becomes
                ' "12.35" and then "12.350".
                TxtGrsWt.Text = Format(Val(Format(Val(TxtGrsWt.Text), "0.00")), "0.000")
            End If
            TxtLessWt.Focus()
        End If
    End Sub
    Private Sub TxtLessWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLessWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLessWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtLessWt.Text) = 0 Then
                TxtLessWt.Text = ""
            Else
                TxtLessWt.Text = Format(Val(Format(Val(TxtLessWt.Text), "0.00")), "0.000")
            End If
            ' Net is computed only here. Example: 12.350 - 1.200 gives "11.150". An empty less
            ' weight makes net equal gross, and a later edit to gross does not update net until
            ' Enter is pressed here again.
            TxtNetWt.Text = Format(Val(Format(Val(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text)), "0.00")), "0.000")
            TxtNetWt.Focus()
        End If
    End Sub
    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRate.Focus()
        End If
    End Sub
    Private Sub TxtWasPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter does nothing here. F1 reloads CboTagType with tag types not marked inactive,
            ' sorted by type name.
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            CboTagType = conset.FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "")
        End If
    End Sub
    ''' <summary>
    ''' There is no Handles clause, so this runs only if attached with AddHandler.
    ''' </summary>
    Private Sub TxtWastage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub
    Private Sub TxtMakPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub
    ''' <summary>
    ''' There is no Handles clause; when attached, Enter moves focus to CboTagType.
    ''' </summary>
    Private Sub TxtMaking_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            CboTagType.Focus()
        End If
    End Sub
    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSize.Focus()
        End If
    End Sub
    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotStWt.Focus()
        End If
    End Sub
    ''' <summary>
    ''' There is no Handles clause, so it is not tied to any control here.
    ''' </summary>
    Private Sub CboStProcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub
    Private Sub TransferConChks()
        ' Any error jumps to ER, which shows the message and leaves TransferConChk False.
        On Error GoTo ER
        TransferConChk = False
        ' Both connections are closed first, because SqlConnection rejects a ConnectionString
        ' change while open.
        If TransferMainCon.State <> ConnectionState.Closed Then
            TransferMainCon.Close()
        End If
        If TransferTranCon.State = ConnectionState.Open Then
            TransferTranCon.Close()
        End If
        Dim Cnstr As String = ""
        Cnstr = conset.MainStr
        ' Replace is binary and case-sensitive. If the exact trimmed server text or database name
        ' is not found, that part stays unchanged and the connection opens to the original target.
        Cnstr = Replace(Cnstr, Trim(conset.server), TransferServer, , , CompareMethod.Binary)
        Cnstr = Replace(Cnstr, conset.compcode & "MAIN", TransferMainDB, , , CompareMethod.Binary)
        TransferMainCon.ConnectionString = Cnstr
        TransferMainCon.Open()
        TransferMainStr = Cnstr
        ' The transaction connection also starts from MainStr, swapping the same compcode & "MAIN"
        ' name for TransferTranDB.
        Cnstr = conset.MainStr
        Cnstr = Replace(Cnstr, Trim(conset.server), TransferServer, , , CompareMethod.Binary)
        Cnstr = Replace(Cnstr, conset.compcode & "MAIN", TransferTranDB, , , CompareMethod.Binary)
        TransferTranCon.ConnectionString = Cnstr
        TransferTranCon.Open()
        TransferTranStr = Cnstr
        TransferConChk = True
        ' Leaves before the ER label so that success does not show a message box.
        Exit Sub
ER:
        MsgBox(Err.Description)
    End Sub
End Class
