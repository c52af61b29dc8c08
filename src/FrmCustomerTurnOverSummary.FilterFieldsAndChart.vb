' Keyboard handling for the customer turnover summary form's filter fields, its grid and its
' chart. Pressing Enter moves focus along a fixed chain: DtpFrDate, DtpToDate, CboMetal,
' CboStockType, CmbParty and then CboBranch, which also runs the view. A second chain runs
' CboProduct, TxtAgeFrom, TxtAgeTo and then CmdView, and CboCity's Enter also goes to CmdView. F1
' reloads a field's list through conset helpers, and picking a metal refills the stock type and
' party lists for that metal. CmdChart runs the view first, then reads the per-node summary table
' and draws count and weight bars on Chart1 in place of the Msf grid.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmCustomerTurnOverSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid shortcuts: Ctrl+P prints with preview and setup dialogs, F4 exports to an .xls file and
    ''' opens it in Excel, and Escape only hides Panel3.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Select Case e.KeyCode
            Case Keys.P
                If e.Modifiers = Keys.Control Then
                    Dim hed As String = "", bas As String = ""
                    ' The header carries the picked date range, and in the footer {0} and {1}
                    ' receive the page number and the page count, placed after two tabs.
                    hed = "CUSTOMERTURNOVERSUMMARY From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                    Msf.PrintGrid("CUSTOMERTURNOVERSUMMARY", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or _
                     PrintGridFlags.ShowPrintDialog, hed, vbTab & vbTab & "Page {0} of {1}")
                End If
            Case Keys.F4
                Dim obj As New SaveFileDialog()
                Dim Filetoopen As String = ""
                obj.Filter = "(*.xls)|*.xls"
                If obj.ShowDialog() = DialogResult.OK Then
                    Filetoopen = obj.FileName
                End If
                obj.Dispose()
                ' A cancelled dialog leaves Filetoopen empty, so the handler stops here before
                ' anything is written.
                If Trim(Filetoopen) = "" Then MsgBox("InValid File") : Exit Sub
                ' IncludeFixedCells writes the grid's fixed rows and columns as well, so the sheet
                ' keeps its headings.
                Msf.SaveExcel(Filetoopen, "CUSTOMERTURNOVERSUMMARY", FileFlags.IncludeFixedCells)

                ' The file is already saved at this point, so if StartExcel returns Nothing the
                ' export is kept and only the automatic opening is skipped.
                Dim objx As Object = StartExcel()
                If objx Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                ' These are late-bound calls on an Object. They open the file just saved and show
                ' the Excel window to the user.
                objx.Workbooks.Open(Filetoopen)
                objx.Visible = True
            Case Keys.Escape
                Me.Panel3.Visible = False
        End Select
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CboMetal.Focus()
    End Sub
    ''' <summary>
    ''' Enter handlers pass 1 to highlight the focused control in aqua. Leave handlers pass 0, and
    ''' any value other than 1 gives white. Str is late-bound, so any control with a BackColor
    ''' property can be passed.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' On Enter the stock type and party lists are rebuilt for the typed metal before focus moves
    ''' on. A blank metal drops the stock type filter and lists every stock type.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboStockType = conset.FillComboBoxNormal(CboStockType, "Select StockType Name from StockType " & _
            IIf(Trim(CboMetal.Text) = "", "", "" & " where Metal_Code=(select top 1 Metal_Code from" & _
            " MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')") & " Order by Name", conset.MainCon, "ALL")
            ' Parties are filtered on the first character of the metal name: for "Silver", only
            ' heads whose Metals is 'S' appear. With a blank metal, Mid gives "", so only heads
            ' with an empty or null Metals match. Rows flagged de = 'Y' in either AcHeadMaster or
            ' the MAINDB customer table are excluded, and quotes are doubled so the name stays a
            ' string literal.
            CmbParty = conset.FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster " & _
            " A INNER JOIN " & conset.MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull" & _
            "(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", conset.TranCon, "ALL", 1)
            CboStockType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metals themselves, keeping those whose Active is not 'N', with a null
            ' Active counted as active.
            CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(" & _
            "Active,'')<>'N' Order by Name", conset.MainCon, "")
        End If
    End Sub
    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Only a non-blank metal triggers the refill, so clearing the metal leaves the earlier stock
    ''' type and party lists in place.
    ''' </summary>
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        If Trim(CboMetal.Text) <> "" Then
            CboStockType = conset.FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where" & _
            " Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & _
            "') Order by Name", conset.MainCon, "ALL")
            CmbParty = conset.FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster " & _
            " A INNER JOIN " & conset.MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'" & _
            "')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", conset.TranCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboStockType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockType.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to the party list. F1 always filters by metal, unlike the blank-metal path on
    ''' CboMetal, so with no metal the subquery returns no code and no stock type rows match.
    ''' </summary>
    Private Sub CboStockType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboStockType = conset.FillComboBoxNormal(CboStockType, "Select StockType Name from StockType" & _
            " where Metal_Code=(select top 1 Metal_Code from" & _
            " MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", conset.MainCon, "ALL")
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Same party query as the metal handlers, so F1 here shows the parties for the metal currently
    ''' typed.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty = conset.FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster " & _
            " A INNER JOIN " & conset.MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull" & _
            "(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", conset.TranCon, "ALL", 1)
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

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
    End Sub

    ''' <summary>
    ''' Switches to chart mode by running the View handler, hiding the grid and building two series
    ''' from the SKCustomerTOSumC table suffixed with Node_ID in RepTranDB.
    ''' </summary>
    Private Sub CmdChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChart.Click
        Call CmdView_Click(CmdView, conset.SKClick)
        Chart1.Visible = True
        Msf.Visible = False

        Dim PAmt As Double = 0, PTot As Double = 0, Drc As SqlDataReader, WHERESEC As String
        ' The row limit comes from TxtCount; a blank, non-numeric or non-positive value gives Val
        ' 0, so 25 is used, while "10" gives the top 10. Grouping by customer and sorting by
        ' weight descending picks the heaviest customers.
        WHERESEC = "select top " & IIf(Val(TxtCount.Text) <= 0, "25", Val(TxtCount.Text)) & " CusName,sum(Nos) Amount,sum(Weight) Weight from " & conset.RepTranDB & ".Dbo.SKCustomerTOSumC" & conset.Node_ID & " "

        WHERESEC = WHERESEC & " group by CusName Order by Weight Desc "
        Dim PCount As Integer = 0
        ' PCount is the total Nos over the whole table and is shown in the Count legend. An empty
        ' table gives a null sum, which Val turns into 0.
        Drc = conset.SKDATA("Select sum(isnull(Nos,0)) SAmt from " & conset.RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(conset.Node_ID) & "", conset.BackCon)
        If Drc.Read Then
            PCount = Val(Drc("SAmt") & "")
        End If

        ' Because the grouped rows are sorted by SAmt descending, the first row read holds the
        ' largest per-customer count, which seeds PAmt.
        Drc = conset.SKDATA("Select sum(isnull(Nos,0)) SAmt,(select sum(isnull(Nos,0)) SAmt from " & conset.RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(conset.Node_ID) & ") STot from " & conset.RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(conset.Node_ID) & " group by CusName order by SAmt desc", conset.BackCon)
        If Drc.Read Then
            PAmt = Val(Drc("SAmt") & "")
            Dim SAmt As Double = CDbl(Format(Val(Drc("SAmt") & ""), "0"))
        End If
        ' The weight query reads the largest per-customer weight in the same way, and PAmt keeps
        ' the larger of the two so one scale fits both series. For example, a max count of 40 and
        ' a max weight of 55.5 leave PAmt at 55.5. STot gives the total weight for the legend,
        ' rounded to three decimals.
        Drc = conset.SKDATA("Select sum(isnull(Weight,0)) SAmt,(select sum(isnull(Weight,0)) PAmt from " & conset.RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(conset.Node_ID) & ") STot from " & conset.RepTranDB & ".Dbo.SKCustomerTOSumC" & Trim(conset.Node_ID) & " group by CusName order by SAmt desc", conset.BackCon)
        If Drc.Read Then
            If Val(PAmt) < Val(Drc("SAmt") & "") Then
                PAmt = Val(Drc("SAmt") & "")
            End If
            PTot = CDbl(Format(Val(Drc("STot") & ""), "0.000"))
        End If
        Drc = conset.SKDATA(WHERESEC, conset.BackCon)
        With Chart1
            .Series.Clear()
            .Series.Add("Count ( " & PCount & " )")
            .Series.Add("Weight ( " & Format(PTot, "0.000") & " )")
            ' When there are no rows or all values are zero, PAmt becomes 200. Both Y axes then
            ' top out at twice PAmt, so 55.5 gives 111 and the fallback gives 400.
            If Val(PAmt) <= 0 Then PAmt = 200
            .ChartAreas(0).AxisY.Maximum = PAmt + PAmt
            .ChartAreas(0).AxisY2.Maximum = PAmt + PAmt
            ' With auto-fit off, the -90 angle below stays fixed, so customer names on both X axes
            ' always run vertically.
            .ChartAreas("ChartArea1").AxisX.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisY.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Angle = -90
            ' The chart area fills the whole control, 100 percent wide and high, and the plot area
            ' inside it sizes itself.
            .ChartAreas("ChartArea1").Position.Width = 100
            .ChartAreas("ChartArea1").Position.Height = 100
            .ChartAreas("ChartArea1").InnerPlotPosition.Auto = True
            .ChartAreas("ChartArea1").AxisX2.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX2.LabelStyle.Angle = -90
            ' Both series show their values as labels turned vertical. Smart labels are off so the
            ' labels are not moved, and BarLabelStyle Center places the count labels mid-bar.
            .Series(0).IsValueShownAsLabel = True
            .Series(1).IsValueShownAsLabel = True
            .Series(0).SmartLabelStyle.Enabled = False
            .Series(0).LabelAngle = -90
            .Series(1).SmartLabelStyle.Enabled = False
            .Series(1).LabelAngle = -90
            .Series(1).LabelForeColor = Color.Black
            .Series(0)("BarLabelStyle") = "Center"

            Dim CUSNAME As String = ""
            ' Each row adds the same customer name to both series, keeping the bars paired. The
            ' count is formatted with no decimals and the weight with three.
            Do While Drc.Read
                CUSNAME = ""
                .Series(0).Points.AddXY(Trim(Drc("CusName") & ""), Format(Val(Drc("Amount") & ""), "0"))
                Dim G1 As String = Format(Val(Drc("Weight") & ""), "0.000")
                .Series(1).Points.AddXY(Trim(Drc("CusName") & ""), G1)
            Loop
        End With
    End Sub

    ''' <summary>
    ''' Escape returns to the grid and gives it focus so its own shortcuts work again. A
    ''' double-click also returns but leaves focus unchanged.
    ''' </summary>
    Private Sub Chart1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Chart1.KeyDown
        If e.KeyCode = Keys.Escape Then
            Chart1.Visible = False
            Msf.Visible = True
            Msf.Focus()
        End If
    End Sub

    Private Sub Chart1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseDoubleClick
        Chart1.Visible = False
        Msf.Visible = True
    End Sub

    Private Sub CboCity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCity.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter jumps straight to the View button, and F1 reloads the city list through
    ''' conset.CityBox.
    ''' </summary>
    Private Sub CboCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboCity = conset.CityBox(CboCity)
        End If
    End Sub
    Private Sub CboCity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCity.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCity.SelectedIndexChanged

    End Sub

    Private Sub CboProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter continues to the age range fields. F1 fills the list with active stock groups, and
    ''' null Active counts as active.
    ''' </summary>
    Private Sub CboProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAgeFrom.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboProduct = conset.FillListView(CboProduct, 550, "select StockGroup Name,StockgroupCode Code from StockGroup where isnull(" & _
            "Active,'')<>'N' ", conset.MainCon, "ALL PRODUCT")
        End If
    End Sub
    Private Sub CboProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter both focuses and runs the view. On F1, a DEFAULTBRANCHCODE of 0 or a non-numeric value
    ''' lists active branches by name. Otherwise a union gives the default branch Rno 1 and the rest
    ''' Rno 2, so a default of 3 puts branch 3 first, ordered only by Rno.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus() : CmdView_Click(CmdView, conset.SKClick)
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = conset.FillComboBox(CboBranch, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", _
            "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno" & _
            " from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub Chart1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chart1.Click
    End Sub

    Private Sub TxtAgeFrom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAgeFrom.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' The age range is entered From then To, and Enter on TxtAgeTo hands focus to the View button.
    ''' </summary>
    Private Sub TxtAgeFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAgeFrom.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAgeTo.Focus()
        End If
    End Sub
    Private Sub TxtAgeFrom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAgeFrom.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAgeFrom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAgeFrom.TextChanged

    End Sub

    Private Sub TxtAgeTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAgeTo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtAgeTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAgeTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub
    Private Sub TxtAgeTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAgeTo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProduct.SelectedIndexChanged

    End Sub
End Class
