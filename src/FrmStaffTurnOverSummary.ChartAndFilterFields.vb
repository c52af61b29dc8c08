' Drives the filter controls and the chart view of a staff turnover summary form. Enter moves
' focus from stock type to party to the branch list and then to the view button, and F1 reloads a
' combo or list from the database using the other filters, such as the metal name or the checked
' branches. The chart button calls the view handler first and then reads the summary table named
' SKStaffTOSumC plus Node_ID. Escape or a double click on the chart returns to the grid. Printing
' paints the chart onto a landscape page.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Public Class FrmStaffTurnOverSummary
    Inherits System.Windows.Forms.Form

    Private Sub CboStockType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' With no metal chosen, every stock type not marked inactive is listed; otherwise the
            ' list is limited to the first metal code whose name matches, with single quotes
            ' doubled so that an apostrophe in the name stays inside the SQL literal.
            If Trim(CboMetal.Text) = "" Then
                CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
            Else
                CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType with (nolock) where Metal_Code=(select top 1 Metal_Code from Metal with (nolock) where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter and Leave handlers pair BackColorSk with 1 on entry and 0 on exit for each filter
    ''' control.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            LstBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The operator list depends on the branch selection, so F1 does nothing but warn until
            ' at least one branch is checked.
            If LstBranch.CheckedItems.Count = 0 Then
                MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical, "R.Anand")
                Exit Sub
            End If
            Dim cnt As String = ""
            With LstBranch
                For I As Integer = 0 To .Items.Count - 1
                    If .Items(I).Checked = True Then
                        ' Each checked item's code is the text after its first backtick, passed
                        ' through Val and followed by a comma; "Main`3" and "East`7" give "3,7,".
                        ' Text without a backtick is read whole by Val.
                        cnt += Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                    End If
                Next
            End With
            If Trim(cnt) = "" Then
            ElseIf Trim(cnt) = "0" Then
            Else
                ' Drops the trailing comma and wraps the codes as a Branch IN clause, so "3,7,"
                ' becomes " and isnull(Branch,0) in(3,7) ".
                If Mid(Trim(cnt), Len(Trim(cnt)), 1) = "," Then
                    cnt = Mid(RTrim(cnt), 1, Len(RTrim(cnt)) - 1)
                    cnt = " and isnull(Branch,0) in(" + cnt + ") "
                Else

                End If

            End If
            Dim str As String = "select OperName Name,Oper_Code Code from Operator with (nolock) where isnull(de,'')<>'Y' AND ISNULL(Retd,'')<>'Y' "
            ' Only when ChkBranch is ticked is the list narrowed to operators with an open
            ' department posting (empty EndDate) in the chosen branches; otherwise the clause
            ' built above goes unused.
            If ChkBranch.Checked = True Then str += " and isnull(Oper_Code,0) in (Select distinct Oper_Code from OperDepartMent where isnull(EndDate,'')='' " & cnt & "  and isnull(De,'')<>'Y')"
            str += " Order By Name"
            CmbParty = FillComboBox1(CmbParty, str, MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStockType_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboStockType.Layout

    End Sub

    Private Sub CboStockType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockType.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CmdChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChart.Click
        ' The view handler runs first, and the chart then reads SKStaffTOSumC plus Node_ID.
        CmdView_Click(CmdView, SKClick)
        Chart1.Visible = True
        Msf.Visible = False
        Dim cnt As Double = 0
        Dim Samt As Double = 0
        Dim Stot As Double = 0
        Dim dr As SqlDataReader
        Dim str As String
        ' A blank, zero or negative TxtCount falls back to 25 rows, ordered by total weight
        ' descending so the heaviest customers are charted.
        str = "select top " & IIf(Val(TxtCount.Text) <= 0, "25", Val(TxtCount.Text)) & " CusName,sum(Nos) Amount,sum(Weight) Weight from SKStaffTOSumC" & Node_ID & " "
        str += " group by CusName Order by Weight Desc "

        ' Because rows are sorted descending, the first row holds the largest per-customer count,
        ' and the subquery adds the grand total count for the series caption.
        dr = SKDATA("Select sum(isnull(Nos,0)) SAmt,(select sum(isnull(Nos,0)) SAmt from SKStaffTOSumC" & Trim(Node_ID) & ") STot from SKStaffTOSumC" & Trim(Node_ID) & " group by CusName order by SAmt desc", BackCon)
        If dr.Read Then
            cnt = Val(dr.Item("SAmt") & "")
            Stot = Format(Val(dr.Item("STot") & ""), "0")
        End If


        ' Same read for weight; cnt keeps the larger of the top count and the top weight because
        ' both series share one axis maximum. For example, a top count of 40 and a top weight of
        ' 125.5 leave cnt at 125.5.
        dr = SKDATA("Select sum(isnull(Weight,0)) SAmt,(select sum(isnull(Weight,0)) PAmt from SKStaffTOSumC" & Trim(Node_ID) & ") STot from SKStaffTOSumC" & Trim(Node_ID) & " group by CusName order by SAmt desc", BackCon)
        If dr.Read Then
            If Val(cnt) < Val(dr.Item("SAmt") & "") Then cnt = Val(dr.Item("SAmt") & "")
            Samt = Format(Val(dr.Item("STot") & ""), "0.000")
        End If

        dr = SKDATA(str, BackCon)
        With Chart1
            .Series.Clear()
            ' The series names carry the grand totals, so the legend shows overall count and
            ' weight.
            .Series.Add("Count ( " & Stot & " )")
            .Series.Add("Weight ( " & Format(Samt, "0.000") & " )")
            ' With no positive data, the scale defaults to 200. Doubling sets the axis maximum to
            ' twice the largest value, such as 251 for 125.5 or 400 for the default, so the
            ' tallest bar reaches half the plot height and leaves room for the rotated labels.
            If Val(cnt) <= 0 Then cnt = 200
            .ChartAreas(0).AxisY.Maximum = cnt + cnt
            .ChartAreas(0).AxisY2.Maximum = cnt + cnt
            .ChartAreas("ChartArea1").AxisX.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisY.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Angle = -90
            .ChartAreas("ChartArea1").Position.Width = 100
            .ChartAreas("ChartArea1").Position.Height = 100
            .ChartAreas("ChartArea1").InnerPlotPosition.Auto = True
            .ChartAreas("ChartArea1").AxisX2.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX2.LabelStyle.Angle = -90
            .Series(0).IsValueShownAsLabel = True
            .Series(1).IsValueShownAsLabel = True
            .Series(0).SmartLabelStyle.Enabled = False
            .Series(0).LabelAngle = -90
            .Series(1).SmartLabelStyle.Enabled = False
            .Series(1).LabelAngle = -90
            .Series(1).LabelForeColor = Color.Black
            .Series(0)("BarLabelStyle") = "Center"

            Dim ss As String = ""
            While dr.Read
                ss = ""
                ' Each row adds one point to both series under the customer name: the count is
                ' rounded to a whole number and the weight is shown to three decimals.
                .Series(0).Points.AddXY(Trim(dr.Item("CusName") & ""), Format(Val(dr.Item("Amount") & ""), "0"))
                ss = Format(Val(dr.Item("Weight") & ""), "0.000")
                .Series(1).Points.AddXY(Trim(dr.Item("CusName") & ""), ss)
            End While

        End With
    End Sub

    ''' <summary>
    ''' Escape hides the chart and shows the grid Msf again.
    ''' </summary>
    Private Sub Chart1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Chart1.KeyDown
        If e.KeyCode = Keys.Escape Then
            Chart1.Visible = False
            Msf.Visible = True
        End If
    End Sub

    Private Sub Chart1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseDoubleClick
        Chart1.Visible = False
        Msf.Visible = True
    End Sub

    ''' <summary>
    ''' Attached with AddHandler in cmdChartPrint_Click; it paints the chart into the page's margin
    ''' bounds. HasMorePages is left false, so the output is one page.
    ''' </summary>
    Private Sub pds_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        Dim rect As New Rectangle(ev.MarginBounds.X, ev.MarginBounds.Y, ev.MarginBounds.Width, ev.MarginBounds.Height)
        Chart1.Printing.PrintPaint(ev.Graphics, rect)
    End Sub

    Private Sub cmdChartPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChartPrint.Click

        Dim pds As New PrintDocument()
        'am defining event handler for print document and creating event handler not for printing directly
        ' event handler pds to specify which Actuall  printing document needs to be printed
        AddHandler pds.PrintPage, AddressOf pds_PrintPage
        'Adding a handler to the Printing 
        pds.DefaultPageSettings.Landscape = True
        ' Printing goes ahead only if the dialog returns OK.
        PrintDialog1.Document = pds
        If PrintDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        PrintDialog1.PrinterSettings.PrinterName = PrintDialog1.PrinterSettings.PrinterName()
        Chart1.Printing.PrintDocument.DefaultPageSettings.Landscape = True
        pds.Print()
        ' Prints the document

    End Sub

    Private Sub CboWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWeight.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWeight.KeyDown
        ' Enter on the weight combo moves straight to the view button.
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub CboWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWeight.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboWeight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWeight.SelectedIndexChanged
    End Sub

    Private Sub ChkRefID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRefID.CheckedChanged
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub

    Private Sub LstBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
            ' Enter on the branch list both focuses and runs the view.
            CmdView_Click(CmdView, SKClick)
        ElseIf e.KeyCode = Keys.F1 Then
            ' If the DEFAULTBRANCHCODE parameter is zero, all active branches are listed by name.
            ' Otherwise a union tags the default branch with Rno 1 and the others with Rno 2, so
            ' the default branch is listed first.
            LstBranch = FillListView(LstBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub LstBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub ChkSR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSR.CheckedChanged
        ' Unticking ChkSR needs the TURNOVERSALESRETURNPASSWORD parameter, compared without regard
        ' to case after trimming the input. A wrong entry ticks the box again, and the event
        ' raised by that change skips the prompt because Checked is then True.
        If ChkSR.Checked = False Then
            If UCase(Trim(InputBox("Enter the Password"))) <> UCase(SKPARAMCONTROL("TURNOVERSALESRETURNPASSWORD", "PARAMTEXT")) Then
                ChkSR.Checked = True
                MsgBox("Invalid Password")
                Exit Sub
            End If
        End If
    End Sub

End Class
