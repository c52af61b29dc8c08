' Starts a new receipt or issue entry on this form. The Add click first calls AddProc, which
' resets the edit-tracking fields, clears the text boxes and rebuilds the grid header. It then
' reads counters from the BControl control table and shows the next document number. The counter
' it uses depends on the receipt/issue combo and the transaction type code. The small helpers
' clear groups of boxes, and BackColorSk colours a control when it gets focus.
Imports System.Data.SqlClient

Partial Public Class FrmDeaSales
    Inherits System.Windows.Forms.Form

    '*------------ CLICK PROCEDURE ------------*
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        CboBranch.SelectionLength = 0
        CboTrantype.SelectionLength = 0
        ' EntMode is set to 1 before AddProc runs, so the form is already in this state while the
        ' grid and fields are being reset.
        EntMode = 1
        AddProc()

        TxtRecIssNo.Text = ""
        Dim TVal As Long
        ' The transaction connection reads SuspVendorRecNo. Val turns a missing or null value into
        ' 0, so an empty result shows as 1 after the increment below.
        Dim RsTemp As SqlDataReader = SKDATA("Select SuspVendorRecNo as BillNos from BControl", TranCon)
        If RsTemp.Read Then TxtRecIssNo.Text = Val(RsTemp("BillNos") & "")
        RsTemp.Close()
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        FrameView.Visible = False
        TVal = 0
        Dim SOrR As Boolean = False
        ' MainForm.RSS is a reader shared with MainForm. It reads BControl from the TRANDB
        ' database over MainCon, and GetDate adds a server date column to each row.
        MainForm.RSS = SKDATA("Select GetDate() ServerDates,* from " & TRANDB & ".Dbo.BControl", MainCon)
        If MainForm.RSS.Read Then
            If SOrR = True Then
                If Trim(CboRecIss.Text) = "RECEIPT" Then
                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                        If MainForm.RSS!DPurRecOTNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRecOTNo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                        If MainForm.RSS!DPurRecPUNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRecPUNo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                        If MainForm.RSS!DPurRecPRNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRecPRNo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                        If MainForm.RSS!DPurRecSANo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRecSANo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                        If MainForm.RSS!DPurRecRENo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRecRENo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                        If MainForm.RSS!DPurRecAPNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRecAPNo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                        If MainForm.RSS!DPurRecBRNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRecBRNo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                        If MainForm.RSS!DPurRecNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRecNo + 1
                    Else
                        If MainForm.RSS!DPurRecNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRecNo + 1
                    End If
                Else
                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                        If MainForm.RSS!DPurIssOTNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurIssOTNo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                        If MainForm.RSS!DPurIssPUNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurIssPUNo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                        If MainForm.RSS!DPurRetNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRetNo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                        If MainForm.RSS!DPurIssSANo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurIssSANo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                        If MainForm.RSS!DPurIssRENo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurIssRENo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                        If MainForm.RSS!DPurIssAPNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurIssAPNo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                        If MainForm.RSS!DPurIssBRNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurIssBRNo + 1
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                        If MainForm.RSS!DPurIssNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurIssNo + 1
                    Else
                        If MainForm.RSS!DPurIssNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurIssNo + 1
                    End If
                End If
            Else
                ' Receipts always use DPurRecNo. Issues use DPurRetNo for type PR and DPurIssNo
                ' for every other type. If the counter is null, TVal stays 0.
                If Trim(CboRecIss.Text) = "RECEIPT" Then
                    If MainForm.RSS!DPurRecNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRecNo + 1
                Else
                    ' The type code is the text after the first backtick, so "XYZ`PR" gives "PR".
                    ' If there is no backtick, InStr returns 0, Mid starts at 1 and the whole text
                    ' is compared.
                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                        If MainForm.RSS!DPurRetNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurRetNo + 1
                    Else
                        If MainForm.RSS!DPurIssNo IsNot DBNull.Value Then TVal = MainForm.RSS!DPurIssNo + 1
                    End If
                End If
            End If
        End If
        ' The number shown is the selected counter plus one. For example, a DPurIssNo of 41 shows
        ' as 42.
        TxtRecIssNo.Text = TVal
        emp()
    End Sub

    ''' <summary>
    ''' Clears the E* fields that hold the key of an edited record, then calls emp and cls. It
    ''' rebuilds the grid as a single header row and sets the date to today.
    ''' </summary>
    Private Sub AddProc()
        TxtSearch.Text = ""
        ERecIssNo = 0
        EYearControl = ""
        EBillNo = ""
        ERDate = ""
        ERefno = 0
        EBranch = 0
        emp()
        cls()
        With Msf
            .Clear()
            ' Setting the row count to 1 removes every data row and leaves only the header row,
            ' which is then filled in.
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            ' The 16 columns pair visible names with hidden code columns: product, subproduct,
            ' design and size, then category, metal, metal type, purity and tax codes. The widths
            ' follow the entry controls so each column lines up with its input box.
            .Cols.Count = 16
            .Item(.Row, 0) = "S.NO"
            .Cols(0).Width = 40
            .Item(.Row, 1) = "PRODUCT"
            .Cols(1).Visible = False
            .Item(.Row, 2) = "PROCODE"
            .Cols(2).Visible = False
            .Item(.Row, 3) = "SUBPRODUCT"
            .Cols(3).Width = CmbSubProduct.Width - 40
            .Item(.Row, 4) = "SUBCODE"
            .Cols(4).Visible = False
            .Item(.Row, 5) = "DESIGN"
            .Cols(5).Width = CboStyle.Width
            .Item(.Row, 6) = "DESIGNCODE"
            .Cols(6).Visible = False
            .Item(.Row, 7) = "SIZE"
            .Cols(7).Width = CboSize.Width
            .Item(.Row, 8) = "SIZECODE"
            .Cols(8).Visible = False
            .Item(.Row, 9) = "PIECES"
            .Cols(9).Width = TxtPieces.Width
            .Item(.Row, 10) = "WEIGHT"
            .Cols(10).Width = TxtWeight.Width - 20
            .Item(.Row, 11) = "CATCODE"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "METALCODE"
            .Cols(12).Visible = False
            .Item(.Row, 13) = "METALTYPE"
            .Cols(13).Visible = False
            .Item(.Row, 14) = "PURCODE"
            .Cols(14).Visible = False
            .Item(.Row, 15) = "PTAXCODE"
            .Cols(15).Visible = False
        End With
        ' The date goes through a day-month-year string, so the time of day is dropped. Parsing
        ' the string back depends on the current culture.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        CmbParty.Focus()
    End Sub

    ''' <summary>
    ''' Clears the piece and weight totals and the opening, current and closing weight boxes.
    ''' </summary>
    Private Sub emp()
        TxtTotalPcs.Text = ""
        TxtTotalWt.Text = ""
        TxtOpeGWt.Text = ""
        TxtCurWt.Text = ""
        TxtCloWt.Text = ""
    End Sub
    ''' <summary>
    ''' Clears only the per-line weight and piece entry boxes.
    ''' </summary>
    Private Sub cls()
        TxtWeight.Text = ""
        TxtPieces.Text = ""
    End Sub

    ''' <summary>
    ''' Str is late bound, so any object with a BackColor property works. Pattern 1 gives aqua, 2
    ''' gives a light peach, and any other value resets the colour to white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Clears only the opening weight box, a subset of what emp clears.
    ''' </summary>
    Private Sub Opcls()
        TxtOpeGWt.Text = ""
    End Sub

    ''' <summary>
    ''' Highlights the party combo in aqua when it receives focus.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
