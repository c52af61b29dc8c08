' A data-entry form for transfer records, driven by the Enter key, which moves focus from field to
' field in a fixed order. Entry handlers recolour the focused control through BackColorSk.
' Choosing a lot loads its summed totals and computes the balance. Weight fields are rounded
' before moving on. TransferConChks opens a pair of connections to another server by rewriting
' conset.MainStr, so TransferServer, TransferMainDB and TransferTranDB must be set before it is
' called.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports SK
Partial Public Class FrmOutstandingsTransferReceived
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the text conset.compcode &amp; "MAIN" in the main connection string when
    ''' TransferMainCon is built.
    ''' </summary>
    Dim TransferMainDB As String
    ''' <summary>
    ''' Replaces the same text as TransferMainDB, but for TransferTranCon.
    ''' </summary>
    Dim TransferTranDB As String
    Dim TransferServer As String
    Dim TransferTranStr As String
    Dim TransferMainStr As String
    ''' <summary>
    ''' True only after both transfer connections have opened in TransferConChks; any error there
    ''' leaves it False.
    ''' </summary>
    Dim TransferConChk As Boolean
    ''' <summary>
    ''' Closed and reopened on every call to TransferConChks, with a fresh connection string each
    ''' time.
    ''' </summary>
    Dim TransferMainCon As New SqlConnection
    Dim TransferTranCon As New SqlConnection

    Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Cleared first so that a zero or non-numeric lot, or a missing row, never leaves the
            ' previous lot's figures showing.
            TxtLotPcs.Text = ""
            TxtLotWt.Text = ""
            TxtPlusPcs.Text = ""
            TxtPlusWt.Text = ""
            TxtBalPcs.Text = ""
            TxtBalWt.Text = ""
            ' Val returns 0 for non-numeric text, so such input skips the lookup entirely.
            If Val(CboLot.Text) > 0 Then
                ' Sums every row of the lot except those flagged de='Y'. An aggregate with no
                ' GROUP BY always returns one row, so an unknown lot reads as zeros. The lot
                ' number is embedded as the numeric Val result.
                Dim Rs As SqlDataReader = conset.SKDATA("select isnull(sum(isnull(Piece,0)),0) Piece,isnull(sum(isnull(GrsWeight,0)),0) GrsWeight,isnull(sum(isnull(NetWeight,0)),0) NetWeight,isnull(sum(isnull(Amount,0)),0)Amount,isnull(sum(isnull(CPiece,0)),0)CPiece,isnull(sum(isnull(CGrsWeight,0)),0)CGrsWeight,isnull(sum(isnull(CNetWeight,0)),0)CNetWeight,isnull(sum(isnull(CAmount,0)),0)CAmount from Lot L where lotno=" & Val(CboLot.Text) & " and isnull(de,'')<>'Y' ", conset.TranCon)
                If Rs.Read Then
                    TxtLotPcs.Text = Rs("Piece")
                    TxtLotWt.Text = Rs("GrsWeight")
                    TxtPlusPcs.Text = Rs("CPiece")
                    TxtPlusWt.Text = Rs("CGrsWeight")
                    ' Balance is the lot total minus the C columns; for example, a lot of 10
                    ' pieces with 4 in CPiece gives 6.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                End If
                ' The reader must be closed before another command can use the same connection,
                ' unless multiple active result sets are enabled.
                Rs.Close()
            End If
            ' Focus moves on whether or not a lot was found.
            TxtNode_Id.Focus()
        End If
    End Sub

    Private Sub TxtPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPcs_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPcs.KeyDown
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

    Private Sub TxtGrsWt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGrsWt.KeyDown
        If e.KeyCode = Keys.Enter Then

            If Val(TxtGrsWt.Text) = 0 Then
                TxtGrsWt.Text = ""
            Else
                ' Rounds to two decimals, then displays three; for example, 12.3456 becomes
                ' "12.35" and then "12.350". A zero or blank entry is left empty.
                TxtGrsWt.Text = Format(Val(Format(Val(TxtGrsWt.Text), "0.00")), "0.000")
            End If
            TxtLessWt.Focus()
        End If
    End Sub
    Private Sub TxtLessWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLessWt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLessWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtLessWt.Text) = 0 Then
                TxtLessWt.Text = ""
            Else
                TxtLessWt.Text = Format(Val(Format(Val(TxtLessWt.Text), "0.00")), "0.000")
            End If
            ' Net weight is gross minus less, rounded the same way; for example, 12.350 minus
            ' 1.200 gives "11.150". An empty field counts as 0.
            TxtNetWt.Text = Format(Val(Format(Val(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text)), "0.00")), "0.000")
            TxtNetWt.Focus()
        End If
    End Sub
    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtNetWt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRate.Focus()
        End If
    End Sub

    Private Sub TxtWasPer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        ' Enter does nothing here. F1 reloads the tag-type list with active types, ordered by
        ' name, and the combo returned by FillComboBox is assigned back.
        If e.KeyCode = Keys.Enter Then
        ElseIf e.KeyCode = Keys.F1 Then
            CboTagType = conset.FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "")
        End If
    End Sub

    Private Sub TxtWastage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then

        End If
    End Sub

    Private Sub TxtMakPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then

        End If
    End Sub

    Private Sub TxtMaking_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            CboTagType.Focus()
        End If
    End Sub

    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboTagType_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSize.Focus()
        End If
    End Sub
    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotStWt.Focus()
        End If
    End Sub

    Private Sub CboStProcode_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub
    Private Sub TransferConChks()
        On Error GoTo ERRHAND
        ' Reset first so any failure below leaves the flag False.
        TransferConChk = False
        ' An open SqlConnection does not accept a new ConnectionString, so both are closed before
        ' they are rebuilt.
        If TransferMainCon.State <> ConnectionState.Closed Then TransferMainCon.Close()
        If TransferTranCon.State <> ConnectionState.Closed Then TransferTranCon.Close()

        Dim MainTransferStr As String = ""
        Dim TranTransferStr As String = ""
        MainTransferStr = conset.MainStr
        ' Replace starts at character 1, changes every occurrence and compares case-sensitively,
        ' so the trimmed server name must match its exact case in MainStr.
        MainTransferStr = Replace(MainTransferStr, Trim(conset.server), TransferServer, 1, , CompareMethod.Binary)
        MainTransferStr = Replace(MainTransferStr, conset.compcode & "MAIN", TransferMainDB, 1, , CompareMethod.Binary)
        TransferMainCon.ConnectionString = MainTransferStr
        TransferMainCon.Open()
        TransferMainStr = MainTransferStr

        ' Also built from MainStr rather than a transaction string; it differs from the main
        ' string only in the database name substituted.
        TranTransferStr = conset.MainStr
        TranTransferStr = Replace(TranTransferStr, Trim(conset.server), TransferServer, 1, , CompareMethod.Binary)
        TranTransferStr = Replace(TranTransferStr, conset.compcode & "MAIN", TransferTranDB, 1, , CompareMethod.Binary)
        TransferTranCon.ConnectionString = TranTransferStr
        TransferTranCon.Open()
        TransferTranStr = TranTransferStr

        TransferConChk = True

        Exit Sub
' Shows the error and leaves TransferConChk False. If the main connection opened but the second
' one failed, the main connection stays open.
ERRHAND:
        MsgBox(Err.Description)
    End Sub
End Class
