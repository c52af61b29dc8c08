' Handles keyboard and focus events for the name-wise savings report form: its master list view,
' agent list, date text box and option check boxes and radio buttons. In the master list, Escape
' hides the report and returns focus to the scheme box, F4 exports the list to Excel with or
' without colour, and Ctrl+P prints the list's first column. Printing writes a text file and then
' runs a batch file that copies it to the printer. Enter and Leave handlers pass their control to
' BackColorSk, which highlights it on entry and restores a plain background on exit.
Imports System.Data.OleDb
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ctrl+P matches only when Control is the sole modifier, because Modifiers is compared for
    ''' equality, so Ctrl+Shift+P does nothing.
    ''' </summary>
    Private Sub LstMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstMaster.KeyDown
        Dim RowCount As Integer = Nothing
        Dim ArrColDes(20) As String
        If e.KeyCode = Keys.Escape Then
            FrameReport.Visible = False
            cusflx.Visible = False
            CboScheme.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            ' DefaultButton2 makes No the default, so pressing Enter at the prompt picks the plain
            ' export without colour.
            If MsgBox("With Color", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.No Then
                If resChanger.ListViewToExcel(LstMaster) = True Then
                    MsgBox("Expot Over")
                Else
                    MsgBox("Export Failure")
                End If
            Else
                If resChanger.ListViewToExcelColor(LstMaster) = True Then
                    MsgBox("Expot Over")
                Else
                    MsgBox("Export Failure")
                End If
            End If
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' The print totals are shared form fields and are zeroed before printing starts.
            PagNo = 0
            With LstMaster
                If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    camt = 0
                    CWt = 0
                    CTotAmt = 0
                    CTotWt = 0
                    DAmt = 0
                    DWt = 0
                    DTotAmt = 0
                    DTotWt = 0
                    ' File number 1 is opened for output, which creates or empties SKSavName.txt.
                    ' Len(1) is the size of an Integer, which is 4.
                    FileOpen(1, SKCurDir & "\SKSavName.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    CompanyHead()

                    Dim itm As String = ""
                    ' LSet pads or cuts text to exactly 40 characters. For example, "Name" gets 36
                    ' trailing spaces, and a 50-character heading loses its last 10.
                    itm = itm & LSet(.Columns(0).Text, 40)
                    PrintLine(1, "----------------------------------------")
                    ' Chr(15) goes before the heading and each row, but not before the dashed
                    ' rules.
                    PrintLine(1, Chr(15) & itm)
                    PrintLine(1, "----------------------------------------")
                    ' This counts the three header lines, the heading and its two rules, so
                    ' LineCount stays in step with what has been written.
                    LineCount = LineCount + 3
                    ' Only the first subitem of each row is printed. An empty list still prints
                    ' the heading, the rules and the closing Chr(12).
                    For Ro = 0 To .Items.Count - 1
                        itm = ""
                        itm = itm & LSet(.Items(Ro).SubItems.Item(0).Text, 40)
                        PrintLine(1, Chr(15) & itm)
                        LineCount = LineCount + 1
                    Next Ro
                    PrintLine(1, "----------------------------------------")
                    PrintLine(1, Chr(12))
                    'variable used for  total as  blank
                    camt = 0
                    CWt = 0
                    DAmt = 0
                    DWt = 0
                    CTotAmt = 0
                    CTotWt = 0
                    DTotAmt = 0
                    DTotWt = 0
                    'variable used for total as  blank


                    FileClose(1)
                    ' The batch file is written only when it does not exist yet. An existing file
                    ' is used as it is.
                    If Dir(SKCurDir & "\SKSavName.Bat") = "" Then
                        FileOpen(1, SKCurDir & "\SKSavName.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                        ' The doubled quotes produce a batch line of the form: type
                        ' "<dir>\SKSavName.txt">Prn.
                        PrintLine(1, "type """ & SKCurDir & "\SKSavName.txt"">Prn")
                        PrintLine(1, "Exit")
                        FileClose(1)
                    End If
                    ' With Wait set to False, Shell returns at once and the form does not wait for
                    ' printing to finish.
                    Shell("""" & SKCurDir & "\SKSavName.Bat""", AppWinStyle.MinimizedFocus, False)
                End If
            End With
        End If
    End Sub


    Private Sub TxtBetweenDates_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Pattern 1 gives aqua for focus and 2 gives transparent, which the check boxes and radio
    ''' buttons use on leave. Any other value gives white; the text box and agent list pass 0 on
    ''' leave. Str is typed Object, so the backcolor property is resolved at run time.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub TxtBetweenDates_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ' Val returns 0 for blank or non-numeric text, so that input goes back to the scheme
            ' box. Text such as "12abc" gives 12 and moves on to the from-date picker.
            If Val(TxtBetweenDates.Text) = 0 Then
                CboScheme.Focus()
            Else
                DtpFrDate.Focus()
            End If
        End If
    End Sub
    Private Sub TxtBetweenDates_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstSavName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstSavName.SelectedIndexChanged

    End Sub

    Private Sub TxtBetweenDates_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub LstAgent_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstAgent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            CboFilter.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads every agent whose de flag is not 'Y'. isnull turns a null flag into '',
            ' so agents with no flag are included too.
            LstAgent = FillListView(LstAgent, 550, "select AgentName Name,AgentCode Code from AgentMaster where isnull(de,'')<>'Y' ", MainCon, "ALL                 AGENT NAME")
        End If
    End Sub

    Private Sub LstAgent_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstAgent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    Private Sub chkSavings_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSavings.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub chkSavings_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSavings.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkAddress_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkAddress.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkAddress_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkAddress.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkAreaWise_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkAreaWise_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMaster.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkMaster_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMaster.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkPreYearAbstructCompare_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkPreYearAbstructCompare_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 2)
    End Sub

    Private Sub chkWOMaturity_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

    Private Sub chkWOMaturity_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 2)
    End Sub

    ''' <summary>
    ''' The radio buttons have only Leave handlers here, which set their background to transparent.
    ''' </summary>
    Private Sub RadioAll_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAll.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioClosed_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioClosed.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioWithoutClosed_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWithoutClosed.Leave
        BackColorSk(sender, 2)
    End Sub


End Class
