' Puts the purchase form into a fresh entry state when Add is clicked. AddProc clears the
' edit-tracking values, the total and entry boxes, and rebuilds the item grid as a header row. The
' handler then proposes the next receipt/issue number from the BControl counters. emp and cls
' clear the total boxes and the line-entry boxes, and Opcls clears only the opening weight.
' BackColorSk colours whatever control it is given through late binding, and CmbParty_Enter uses
' it to highlight the party box. Option Strict Off is what lets that late-bound assignment and the
' string-to-date assignment compile.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class FrmDeaPurchase
    Inherits System.Windows.Forms.Form

    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        ' Both counter reads use different connections (TranCon, then MainCon), and RsCode is
        ' closed before the second query is run.
        Dim RsCode As SqlDataReader
        Dim billno As Long
        Dim BillBlank As Boolean
        EntMode = 1
        CboBranch.SelectionLength = 0
        CboTrantype.SelectionLength = 0
        Call AddProc()
        TxtRecIssNo.Text = ""
        RsCode = ConSet.SKDATA("Select SuspVendorRecNo as BillNos from BControl", ConSet.TranCon)
        If RsCode.Read Then
            TxtRecIssNo.Text = Val(RsCode.Item("BillNos") & "")
        End If
        RsCode.Close()
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        FrameView.Visible = False
        ' billno starts at 0 and keeps that value if the control query returns no row or the
        ' chosen counter column is null, so 0 is what the box then shows.
        billno = 0
        BillBlank = False
        ' Reads BControl from the database named by ConSet.TRANDB over the main connection, with
        ' the server date added as an extra column.
        MainForm.RSS = ConSet.SKDATA("Select GetDate() ServerDates,* from " & ConSet.TRANDB & ".Dbo.BControl", ConSet.MainCon)
        If MainForm.RSS.Read Then
            If BillBlank = True Then
                If Trim(CboRecIss.Text) = "RECEIPT" Then
                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                        If MainForm.RSS.Item("DPurRecOTNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRecOTNo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                        If MainForm.RSS.Item("DPurRecPUNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRecPUNo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                        If MainForm.RSS.Item("DPurRecPRNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRecPRNo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                        If MainForm.RSS.Item("DPurRecSANo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRecSANo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                        If MainForm.RSS.Item("DPurRecRENo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRecRENo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                        If MainForm.RSS.Item("DPurRecAPNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRecAPNo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                        If MainForm.RSS.Item("DPurRecBRNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRecBRNo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                        If MainForm.RSS.Item("DPurRecNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRecNo") + 1
                    Else
                        If MainForm.RSS.Item("DPurRecNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRecNo") + 1
                    End If
                Else
                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                        If MainForm.RSS.Item("DPurIssOTNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurIssOTNo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                        If MainForm.RSS.Item("DPurIssPUNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurIssPUNo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                        If MainForm.RSS.Item("DPurRetNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRetNo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                        If MainForm.RSS.Item("DPurIssSANo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurIssSANo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                        If MainForm.RSS.Item("DPurIssRENo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurIssRENo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                        If MainForm.RSS.Item("DPurIssAPNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurIssAPNo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                        If MainForm.RSS.Item("DPurIssBRNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurIssBRNo") + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                        If MainForm.RSS.Item("DPurIssNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurIssNo") + 1
                    Else
                        If MainForm.RSS.Item("DPurIssNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurIssNo") + 1
                    End If
                End If
            Else
                ' Receipts take the general receipt counter; issues split on the transaction-type
                ' code.
                If Trim(CboRecIss.Text) = "RECEIPT" Then
                    If MainForm.RSS.Item("DPurRecNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRecNo") + 1
                Else
                    ' The type code is the trimmed text after the backtick, so "PURCHASE`PR" gives
                    ' "PR". With no backtick InStr returns 0, Mid starts at 1, and the whole text
                    ' is compared instead.
                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                        ' For example, DPurRetNo = 41 proposes 42; any other issue type uses
                        ' DPurIssNo the same way.
                        If MainForm.RSS.Item("DPurRetNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurRetNo") + 1
                    Else
                        If MainForm.RSS.Item("DPurIssNo") IsNot DBNull.Value Then billno = MainForm.RSS.Item("DPurIssNo") + 1
                    End If
                End If
            End If
        End If
        ' The Long is converted to text implicitly under Option Strict Off.
        TxtRecIssNo.Text = billno
        ' Clears the total boxes again once the number is in place.
        Call emp()

    End Sub

  
    ''' <summary>
    ''' Blanks or zeroes every E-prefixed edit value, clears totals and entry boxes, rebuilds the
    ''' grid header, sets today's date and puts focus on the party box.
    ''' </summary>
    Private Sub AddProc()
        TxtSearch.Text = ""
        ERecIssNo = 0
        EYearControl = ""
        EBillNo = ""
        ERDate = ""
        ERefno = 0
        EBranch = 0
        Call emp()
        Call cls()
        With Msf
            .Clear()
            ' Setting Rows.Count to 1 drops every item row, and Row = 0 makes the following Item
            ' calls write captions into the header row.
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            ' The grid has sixteen columns, indexes 0 to 15. The hidden columns hold codes beside
            ' the visible names, so any code that reads cells by index depends on this order.
            .Cols.Count = 16
            .Item(.Row, 0) = "S.NO"
            .Cols(0).Width = 40
            .Item(.Row, 1) = "PRODUCT"
            .Cols(1).Visible = False
            .Item(.Row, 2) = "PROCODE"
            .Cols(2).Visible = False
            .Item(.Row, 3) = "SUBPRODUCT"
            ' Visible column widths follow the matching entry controls so the grid lines up under
            ' them.
            .Cols(3).Width = Me.CmbSubProduct.Width - 40
            .Item(.Row, 4) = "SUBCODE"
            .Cols(4).Visible = False
            .Item(.Row, 5) = "DESIGN"
            .Cols(5).Width = Me.CboStyle.Width
            .Item(.Row, 6) = "DESIGNCODE"
            .Cols(6).Visible = False
            .Item(.Row, 7) = "SIZE"
            .Cols(7).Width = Me.CboSize.Width
            .Item(.Row, 8) = "SIZECODE"
            .Cols(8).Visible = False
            .Item(.Row, 9) = "PIECES"
            .Cols(9).Width = Me.TxtPieces.Width
            .Item(.Row, 10) = "WEIGHT"
            .Cols(10).Width = Me.TxtWeight.Width - 20
            .Item(.Row, 11) = "CATCODE"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "METALCODE"
            .Cols(12).Visible = False
            .Item(.Row, 13) = "METALTYPE"
            .Cols(13).Visible = False
            .Item(.Row, 14) = "PURCODE" : .Cols(14).Visible = False
            .Item(.Row, 15) = "PTAXCODE" : .Cols(15).Visible = False
        End With
        ' The date is formatted to a string and assigned back to Value by implicit conversion,
        ' which drops the time part. The parse relies on the current culture accepting the
        ' dd/MMM/yyyy form.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        CmbParty.Focus()
    End Sub

    Private Sub emp()

        TxtTotalPcs.Text = ""
        TxtTotalWt.Text = ""
        TxtOpeGWt.Text = ""
        TxtCurWt.Text = ""
        TxtCloWt.Text = ""

    End Sub
    Private Sub cls()

        TxtWeight.Text = ""
        TxtPieces.Text = ""

    End Sub
    ''' <summary>
    ''' Str is late-bound, so any object with a backcolor property works, and a missing property
    ''' fails only at run time. Pattern 1 gives aqua, 2 gives RGB 255,224,192, and any other value
    ''' gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(CInt(255), CInt(224), CInt(192))
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    
    ''' <summary>
    ''' Clears only the opening weight, one of the five boxes emp clears.
    ''' </summary>
    Private Sub Opcls()
        TxtOpeGWt.Text = ""
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ' Pattern 1 highlights the party box in aqua when it takes focus.
        Call BackColorSk((sender), 1)
    End Sub
End Class
