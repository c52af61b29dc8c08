' Handles keyboard navigation, focus highlighting and grid interaction for an order report form.
' Pressing Enter moves focus from any status radio button to the from-date, then the to-date, then
' the branch combo, then ChkOpening, and BackColorSk highlights the branch combo while it has
' focus. Selecting or clicking a grid row that has a positive TCusCode reads that customer and
' rebuilds LstName, with the name as its column header and each non-blank address part as a line.
' Ctrl+P prints the grid and F4 exports it to Excel, each titled by whichever status radio button
' is checked. The RowColChange and EnterCell handlers do nothing while ViewState is False.
Imports System
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOrderReport
    Inherits System.Windows.Forms.Form

#Region "Declaration"
    ''To add the Customer address
#End Region

#Region "Back Color for Focus Events"

    ''' <summary>
    ''' Pattern 1 paints yellow, 2 paints transparent and any other value paints white. Str is
    ''' late-bound, so any control passed in must expose a backcolor property or the assignment
    ''' fails at run time.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Yellow
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

#End Region

#Region "Key Down and Enter Events"

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter and F1 are tested separately, so each key does only its own action.
        If e.KeyCode = Keys.Enter Then ChkOpening.Focus()
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the branch list, leaving out branches whose active flag is 'N' (a null
            ' flag counts as active). If the DEFAULTBRANCHCODE parameter's Val is 0, which
            ' includes empty or non-numeric text, branches are sorted by name. Otherwise a union
            ' tags the default branch with Rno 1 and all others with Rno 2 and sorts by rno, so a
            ' parameter of "5" puts branch 5 first. The combo is replaced by whatever FillComboBox
            ' returns.
            CboBranch = conset.FillComboBox(CboBranch, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL")
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        ' Passing 0 falls to the else branch, so the combo goes back to white, not transparent.
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CboBranch.Focus()
    End Sub
    Private Sub RadioAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAll.KeyDown
        ' All three status radio buttons send Enter to the from-date, which starts the filter
        ' chain again.
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub
    Private Sub RadioDelivered_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioDelivered.KeyDown

        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()

    End Sub
    Private Sub RadioWODelivered_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWODelivered.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub

#End Region

#Region "Grid events"

    ''' <summary>
    ''' Returns early while ViewState is False or while the grid has one row or fewer.
    ''' </summary>
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Dim Temp As String = ""
        Dim rs As SqlClient.SqlDataReader
        With Msf
            If ViewState = False Then Exit Sub
            If .Rows.Count <= 1 Then Exit Sub
            ' Appending "" turns a null cell into text, so Val returns 0 and the lookup is
            ' skipped. A zero or negative code also skips it, and LstName then keeps the previous
            ' customer's details.
            If Val(Trim(.Item(.Row, "TCusCode") & "")) > 0 Then
                'customer address
                LstName.Items.Clear()
                LstName.Clear()
                ' The code goes through Val before it is joined into the query, so only a number
                ' reaches the SQL text.
                rs = SKDATA("select * from Customer where cuscode=" & Val(Trim(.Item(.Row, "TCusCode") & "")), MainCon)
                r = 0
                ' LstName.Clear inside the loop removes both columns and items. If two customer
                ' rows share the code, only the second one stays on screen.
                Do While rs.Read
                    LstName.Clear()
                    ' The customer name becomes the only column header, 500 pixels wide. Address
                    ' parts follow as items in a fixed order.
                    LstName.Columns.Add(IIf(rs.Item("cusname") & "" = "", "", rs.Item("cusname")), 500, HorizontalAlignment.Left)
                    Temp = ""
                    Temp = IIf(rs.Item("sof") & "" = "", "", rs.Item("sof"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("cof") & "" = "", "", rs.Item("cof"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("doorno") & "" = "", "", rs.Item("doorno"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("add1") & "" = "", "", rs.Item("add1"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("add2") & "" = "", "", rs.Item("add2"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("add3") & "" = "", "", rs.Item("add3"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("area") & "" = "", "", rs.Item("area"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    ' City and pincode share one line with three spaces between them. If both are
                    ' blank, Trim reduces the line to "" and it is skipped. If only one is
                    ' present, the extra spaces are trimmed away.
                    Temp = IIf(rs.Item("city") & "" = "", "", rs.Item("city")) & "   " & IIf(rs.Item("pincode") & "" = "", "", rs.Item("pincode"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("phone") & "" = "", "", rs.Item("phone"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("cell") & "" = "", "", rs.Item("cell"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))
                    r = r + 1
                Loop
                rs.Close()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Repeats the RowColChange lookup without the ViewState check, so a click shows the address
    ''' even when ViewState is False. Any change to the address layout has to be made in both
    ''' handlers.
    ''' </summary>
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        Dim Temp As String = ""
        Dim rs As SqlClient.SqlDataReader
        With Msf
            If .Rows.Count <= 1 Then Exit Sub
            If Val(Trim(.Item(.Row, "TCusCode") & "")) > 0 Then
                'customer address
                LstName.Items.Clear()
                LstName.Clear()
                rs = SKDATA("select * from Customer where cuscode=" & Val(Trim(.Item(.Row, "TCusCode") & "")), MainCon)
                r = 0
                Do While rs.Read
                    LstName.Clear()
                    LstName.Columns.Add(IIf(rs.Item("cusname") & "" = "", "", rs.Item("cusname")), 500, HorizontalAlignment.Left)
                    Temp = ""
                    Temp = IIf(rs.Item("sof") & "" = "", "", rs.Item("sof"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("cof") & "" = "", "", rs.Item("cof"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("doorno") & "" = "", "", rs.Item("doorno"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("add1") & "" = "", "", rs.Item("add1"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("add2") & "" = "", "", rs.Item("add2"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("add3") & "" = "", "", rs.Item("add3"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("area") & "" = "", "", rs.Item("area"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("city") & "" = "", "", rs.Item("city")) & "   " & IIf(rs.Item("pincode") & "" = "", "", rs.Item("pincode"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("phone") & "" = "", "", rs.Item("phone"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))

                    Temp = ""
                    Temp = IIf(rs.Item("cell") & "" = "", "", rs.Item("cell"))
                    If Trim(Temp) <> "" Then LstName.Items.Add(Trim(Temp))
                    r = r + 1
                Loop
                rs.Close()
            End If
        End With
    End Sub
    ''' <summary>
    ''' CmbParty is cleared before the guards run, so the combo is left blank on every early exit.
    ''' Row 0 is skipped because it is the header row.
    ''' </summary>
    Private Sub Msf_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.EnterCell
        With Msf
            CmbParty.Text = ""
            If ViewState = False Then Exit Sub
            If .Row <= 0 Then Exit Sub
            ' Sets the text as SmithName, a backtick, then the numeric code, for example
            ' "Name`12". This happens only when SmithCode is not zero.
            If Val(Trim(.Item(.Row, "Smithcode") & "")) <> 0 Then CmbParty.Text = Trim(.Item(.Row, "SmithName")) & "`" & Val(Trim(.Item(.Row, "SmithCode")))
        End With
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            If RadioAll.Checked Then
                ' The status radio buttons pick the print name and title, and the title carries
                ' the date range in dd/MMM/yyyy form. Any state other than All or Delivered,
                ' including RadioWODelivered, prints as pending.
                Msf.PrintGrid("ORDER", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog, "ORDER REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), "")
            ElseIf RadioDelivered.Checked Then
                Msf.PrintGrid("ORDER-DELIVERED", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog, "ORDER DELIVERED REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), "")
            Else
                Msf.PrintGrid("ORDER-PENDING", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog, "ORDER PENDING REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), "")
            End If
        End If
        If e.KeyCode = Keys.F4 Then
            Dim fs As New SaveFileDialog
            Dim newFile As String = ""
            fs.Filter = "(*.xls)|*.xls"
            ' If the dialog is cancelled, newFile stays blank and the "InValid File" message ends
            ' the export.
            If fs.ShowDialog = DialogResult.OK Then
                newFile = fs.FileName
            End If
            fs.Dispose()
            If Trim(newFile) = "" Then MsgBox("InValid File") : Exit Sub
            If RadioAll.Checked Then
                ' IncludeFixedCells writes the header row along with the data. The sheet name
                ' follows the same status choice as printing.
                Msf.SaveExcel(newFile, "ORDER", FileFlags.IncludeFixedCells)
            ElseIf RadioDelivered.Checked Then
                Msf.SaveExcel(newFile, "ORDER-DELIVERED", FileFlags.IncludeFixedCells)
            Else
                Msf.SaveExcel(newFile, "ORDER-PENDING", FileFlags.IncludeFixedCells)
            End If
            Dim myexcel As Object
            ' Excel is created late-bound, and a failure is caught and reported. The workbook has
            ' already been saved by this point, so it stays on disk even if Excel is missing.
            Try
                myexcel = CreateObject("Excel.Application", "")
            Catch ex As Exception
                myexcel = Nothing
            End Try
            If myexcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Opens the saved file in Excel and makes the window visible. The Excel instance is
            ' left running for the user.
            myexcel.Workbooks.Open(newFile)
            myexcel.Visible = True
        End If
    End Sub

#End Region

#Region "Smith Combo"
    Private Sub RadioSmith_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOSmithIssue.CheckedChanged
    End Sub
    Private Sub RadioSmith_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOSmithIssue.Click
    End Sub
#End Region


End Class
