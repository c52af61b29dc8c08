''' <summary>
''' Builds a melting report in the Msf grid from Melting records, optionally narrowed to one melting
''' picked from a grid that is filtered by metal and date range. F1 or a double-click on the
''' melting-number box runs FillMeltNo. Enter in that grid copies the melting number and its bill
''' number into two boxes that ignore typed characters. cmdView_Click writes a working table, named
''' with the node ID, into the report database by SELECT INTO. It reads that table back through a
''' union query whose Sno and Rno codes set the row order, and paints the rows while summing
''' per-melting and grand totals. ChkNewFormat picks between two layouts, and keys on the finished
''' grid print it or export it.
''' </summary>
Public Class FrmMeltingReport
    Private StrColumn As String
    Private StrInsert As String
    Private HoCon As Boolean
    Private ViewShowTF As Boolean
    Private Saved As Boolean
    Private SavCode As Double
    Private FinanceCode As Double
    Dim r As Integer = 0
    Private PrintName As String
    Private MetalCode As String
    Private LineCount As Integer
    Private Currow As Integer
    Private PagNo As Integer
    Private tcuscode As Double
    Private cuspurity As Double
    Private StrPass As Boolean
    Private EntMode As Integer
    Private SkChk As Boolean
    Private DefaultWt As Double
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim b As String

    Private CAmt As Double
    Private CWt As Double
    Private CTotAmt As Double
    Private CTotWt As Double

    Private DAmt As Double
    Private DWt As Double
    Private DTotAmt As Double
    Private DTotWt As Double

    Private SavingsAllow As Boolean
    Private LoanAllow As Boolean
    Private DepositAllow As Boolean
    Private FinanceAllow As Boolean
    ''' <summary>
    ''' Each activation resets the size and the normal window state, then minimises the other open
    ''' forms so the report keeps the screen.
    ''' </summary>
    Private Sub FrmMeltingReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    ''' <summary>
    ''' Closing hands control back through the main form's ViewSet, the same call that cmdExit makes
    ''' after minimising.
    ''' </summary>
    Private Sub FrmMeltingReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Sizes the form, loads the metal names and presets the new layout for a fixed set of company
    ''' codes.
    ''' </summary>
    Private Sub FrmMeltingReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650

        ' Metal names come from MainCon sorted by name. FillMeltNo and the old layout look the
        ' chosen name up in the Metal table to get its code.
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        ' For these company codes the new layout starts checked. For any other code the checkbox
        ' keeps its designer value. Codes are compared trimmed and upper-cased.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            ChkNewFormat.Checked = True
            ChkNewFormat.Refresh()
        End If
        SkTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows the main form, so creating the report also
    ''' brings up its container.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Minimises every open form except this one and any form whose Tag is mainform.
    ''' </summary>
    Private Sub VisibleSep()
        For Each chil As Form In System.Windows.Forms.Application.OpenForms
            ' A form with no Tag trims to an empty string and is minimised too. The match on Name
            ' leaves any form carrying this form's name as it is.
            If Trim(chil.Tag) <> "mainform" And Trim(chil.Name) <> Me.Name Then
                chil.WindowState = FormWindowState.Minimized
            End If
        Next chil
    End Sub

    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter walks the entry order: metal, from date, to date, melting number, then the View
    ''' button.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Sets any control's back colour late-bound: pattern 1 gives aqua (used on focus), 2 a light
    ''' peach, and anything else white (used on leave). The argument must expose a BackColor
    ''' property, or the call fails at run time.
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

    Private Sub TxtMeltingNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltingNo.Click

    End Sub
    ''' <summary>
    ''' Fills and shows the MsfMeltNo picker with the MT meltings of the chosen metal dated between
    ''' the two pickers. MsfMeltNo_KeyDown then copies the chosen row back into the entry boxes.
    ''' </summary>
    Private Sub FillMeltNo()
        Dim Str As String = ""

        Dim MDatCmd As SqlClient.SqlDataAdapter
        Dim MYConnection As SqlClient.SqlConnection
        Dim DsMelt As DataSet

        With MsfMeltNo
            .Visible = True
            ' One line per melting: rows are grouped by number, date, bill and branch, and their
            ' weights are summed. The text date is for display, while the raw RDate is kept so the
            ' list sorts by date rather than as text.
            Str = "select RecIssNo MeltingNo,convert(varchar,RDate,103) Dates,RDate,Sum(Weight) Weight,RefNo,BillNo,YearControl,Branch from Melting "
            ' Only non-deleted MELTING records with flag and BType both MT count. BETWEEN includes
            ' both end dates.
            Str += " where entrypoint in('MELTING') and flag='MT' and BType='MT' and ISNULL(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' The metal name goes in as a parameter and is turned into a code through the Metal
            ' table in MAINDB. An unknown name gives a null code, so no row matches and the list
            ' comes up empty.
            Str += " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName=@MetalName) "
            Str += " group by RefNo,BillNo,YearControl,metal,RDate,RecIssNo,Branch order by RDate,RecIssNo"
            MYConnection = New SqlClient.SqlConnection
            MYConnection.ConnectionString = TranStr
            MYConnection.Open()
            MDatCmd = New SqlClient.SqlDataAdapter(Str, MYConnection)
            MDatCmd.SelectCommand.Parameters.AddWithValue("@MetalName", Trim(CboMetal.Text))
            DsMelt = New DataSet
            ' The filled table's name carries Node_ID, the same suffix the working tables in
            ' cmdView_Click use.
            MDatCmd.Fill(DsMelt, "SKSeper" & Node_ID)
            ' Unbinding first drops the previous result, so the grid rebuilds its columns for the
            ' new table.
            .DataSource = Nothing
            .DataSource = DsMelt.Tables("SKSeper" & Node_ID)
            ' Widths and hidden columns are set by position, so they follow the column order of
            ' the SELECT above. Moving a column there changes which one is hidden here.
            .Cols(0).Width = 75
            .Cols(1).Width = 80
            .Cols(2).Visible = False
            .Cols(3).Width = 75
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            ' The connection is closed once the DataSet is filled. The grid keeps working from the
            ' in-memory table.
            MYConnection.Close()
        End With
    End Sub

    ''' <summary>
    ''' Enter copies the chosen melting into the two boxes and closes the picker. Escape only closes
    ''' it and moves to the report grid. Columns are read by name, so the hidden columns still
    ''' supply their values.
    ''' </summary>
    Private Sub MsfMeltNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfMeltNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val keeps only the leading number, so a stored value such as 0045 arrives as 45.
            TxtMeltingNo.Text = Val(MsfMeltNo.Item(MsfMeltNo.Row, "MeltingNo"))
            ' The bill number, not the reference number, goes into TxtMeltRefNo. cmdView_Click
            ' compares billno and settbillno against this box, so it is the real filter key.
            TxtMeltRefNo.Text = Trim(CStr(MsfMeltNo.Item(MsfMeltNo.Row, "BillNo")))
            MsfMeltNo.Visible = False
            TxtMeltingNo.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            MsfMeltNo.Visible = False
            Msf.Focus()
        End If
    End Sub

    Private Sub TxtMeltingNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltingNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter hides the picker and moves to the View button, and F1 opens the picker. Backspace and
    ''' Delete pass through; every other KeyDown is marked handled.
    ''' </summary>
    Private Sub TxtMeltingNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMeltingNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Clearing the bill box along with a blank melting number keeps the pair consistent.
            ' The report filter then switches off, because it needs both boxes filled.
            If Trim(TxtMeltingNo.Text) = "" Then TxtMeltRefNo.Text = ""
            MsfMeltNo.Visible = False
            cmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            FillMeltNo()
        ElseIf e.KeyCode = Keys.Back Then

        ElseIf e.KeyCode = Keys.Delete Then

        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Every typed character is discarded, so the melting number comes from the picker. Keys that
    ''' raise no KeyPress, such as Delete, still reach the box.
    ''' </summary>
    Private Sub TxtMeltingNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMeltingNo.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtMeltingNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltingNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter moves on to the end date.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the melting number, where F1 opens the picker.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMeltingNo.Focus()
        End If
    End Sub

    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' A double-click opens the same picker as F1.
    ''' </summary>
    Private Sub TxtMeltingNo_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtMeltingNo.MouseDoubleClick
        FillMeltNo()
    End Sub

    Private Sub TxtMeltingNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltingNo.TextChanged

    End Sub

    ''' <summary>
    ''' Rebuilds the Msf grid from scratch: styles, the header row, then one of two layouts chosen
    ''' by ChkNewFormat. Each layout writes a working table and reads it back in coded order.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim Str As String = ""
        Dim SmdsA As SqlClient.SqlDataReader
        ' Single quotes are doubled because the bill number and metal name are pasted into SQL
        ' string literals below. For example, O'K becomes O''K.
        Dim RefNoSql As String = Trim(TxtMeltRefNo.Text).Replace("'", "''")
        Dim MetalSql As String = Trim(CboMetal.Text).Replace("'", "''")

        With Msf
            Dim NStyleSKA As C1.Win.C1FlexGrid.CellStyle
            Dim NStyleSA As C1.Win.C1FlexGrid.CellStyle
            Dim NStyleSKY As C1.Win.C1FlexGrid.CellStyle
            Dim NStyleSKBl As C1.Win.C1FlexGrid.CellStyle
            Dim NStyleGreen As C1.Win.C1FlexGrid.CellStyle
            Dim NStyleSKYY As C1.Win.C1FlexGrid.CellStyle
            Dim NStyleGray As C1.Win.C1FlexGrid.CellStyle
            Dim NStyleR As C1.Win.C1FlexGrid.CellStyle
            Dim NStyleOrange As C1.Win.C1FlexGrid.CellStyle

            Dim NStyleGrid1 As Font = New Font("Times New Roman", 12, FontStyle.Regular)
            Dim NStyleGrid2 As Font = New Font("Times New Roman", 12, FontStyle.Bold)
            Dim NStyleGrid3 As Font = New Font("Times New Roman", 14, FontStyle.Bold)

            ' Named styles are created on Msf each time the report is viewed. Further down, Yellow
            ' marks melting headers, Cyan issue totals and grand rows, the style named Orange
            ' receipt totals, Rose losses and summary lines, and Green profits.
            Dim NStyleSK As C1.Win.C1FlexGrid.CellStyle = Nothing
            NStyleSK = .Styles.Add("Font1")
            NStyleSK.Font = NStyleGrid2
            NStyleSK.ForeColor = Color.Black

            Dim NStyleSK22 As C1.Win.C1FlexGrid.CellStyle = Nothing
            NStyleSK22 = .Styles.Add("CRight1")
            NStyleSK22.Font = NStyleGrid2
            NStyleSK22.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim NStyleLabel12 As C1.Win.C1FlexGrid.CellStyle = Nothing
            NStyleLabel12 = .Styles.Add("CLeft1")
            NStyleLabel12.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            NStyleLabel12.Font = NStyleGrid2
            NStyleSK.ForeColor = Color.Black

            Dim NStyleSKW As C1.Win.C1FlexGrid.CellStyle = Nothing
            NStyleSKW = .Styles.Add("Font2")
            NStyleSKW.Font = NStyleGrid2
            NStyleSKW.ForeColor = Label4.ForeColor

            Dim NStyleSKWW As C1.Win.C1FlexGrid.CellStyle = Nothing
            NStyleSKWW = .Styles.Add("Font3")
            NStyleSKWW.Font = NStyleGrid3
            NStyleSKWW.ForeColor = Label4.ForeColor

            Dim NStyleLabel3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            NStyleLabel3 = .Styles.Add("SmallFont")
            NStyleLabel3.Font = Label4.Font
            NStyleLabel3.ForeColor = Label4.ForeColor


            Dim NStyleLabelA As C1.Win.C1FlexGrid.CellStyle = Nothing
            NStyleLabelA = .Styles.Add("CLeft")
            NStyleLabelA.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            Dim NStyleLabelB As C1.Win.C1FlexGrid.CellStyle = Nothing
            NStyleLabelB = .Styles.Add("CCenter")
            NStyleLabelB.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            Dim NStyleLabelC As C1.Win.C1FlexGrid.CellStyle = Nothing
            NStyleLabelC = .Styles.Add("CRight")
            NStyleLabelC.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            NStyleSKYY = .Styles.Add("Yellow")
            NStyleSKYY.BackColor = Color.Yellow

            NStyleSKBl = .Styles.Add("Cyan")
            NStyleSKBl.BackColor = Color.Cyan

            Dim NStyleWhite As C1.Win.C1FlexGrid.CellStyle = Nothing
            NStyleWhite = .Styles.Add("White")
            NStyleWhite.BackColor = Color.White

            NStyleSKA = .Styles.Add("Blue")
            NStyleSKA.BackColor = Color.LightBlue

            NStyleR = .Styles.Add("Rose")
            NStyleR.BackColor = Color.LightPink

            NStyleGray = .Styles.Add("Gray")
            NStyleGray.BackColor = Color.LightGray

            NStyleOrange = .Styles.Add("Orange")
            NStyleOrange.BackColor = Color.LightGray

            NStyleGreen = .Styles.Add("Green")
            NStyleGreen.BackColor = Color.GreenYellow

            ' Setting Rows.Count to 1 drops every data row from the previous view and keeps only
            ' header row 0, which the next block relabels. The 12 columns match indices 0 to 11
            ' written below.
            .Rows.Count = 1
            .Cols.Count = 12
            Dim llI As Integer
            Dim IssInt As Double
            Dim ReceipInt As Double
            Dim ProfitLossInt As Double
            Dim IssWtInt As Double
            Dim ReceipWtInt As Double
            Dim GrandProfitLossInt As Double
            Dim GrandTotalIssueInt As Double
            Dim GrandTotalReceiptInt As Double
            Dim GrandTotalIssueWtInt As Double
            Dim GrandTotalReceiptWtInt As Double

            ' Row points at the header row, so the captions land there. Column 0 gets a serial
            ' caption but stays hidden.
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Cols(0).Visible = False
            .Item(.Row, 1) = "Date"
            .Cols(1).Width = 115
            .Item(.Row, 2) = "Process"
            .Cols(2).Width = 185
            .Item(.Row, 3) = "Type"
            .Cols(3).Width = 45
            .Item(.Row, 4) = "GrsWeight"
            .Cols(4).Width = 115
            .Item(.Row, 5) = "LessWeight"
            .Cols(5).Width = 100
            .Item(.Row, 6) = "NetWeight"
            .Cols(6).Width = 115
            .Item(.Row, 7) = "Purity"
            .Cols(7).Width = 65
            .Item(.Row, 8) = "PureWeight"
            .Cols(8).Width = 115
            .Item(.Row, 9) = "Rate"
            .Cols(9).Width = 100
            .Item(.Row, 10) = "Amount"
            .Cols(10).Width = 125
            .Item(.Row, 11) = "Others"
            .Cols(11).Width = 110

            ' Per-melting and grand totals start at zero on every view. The per-melting ones are
            ' reset again at each group break inside the read loops.
            ReceipInt = 0
            IssInt = 0
            ProfitLossInt = 0

            GrandTotalReceiptInt = 0
            GrandTotalIssueInt = 0
            GrandProfitLossInt = 0
            ReceipWtInt = 0

            IssWtInt = 0
            GrandTotalReceiptWtInt = 0
            GrandTotalIssueWtInt = 0

            ' Sentinel keys: the first record read opens a new melting group unless its bill
            ' number is this same string.
            Dim PrevBDate As String = "XXXXXXXXXXXXXXXXXXXXX"
            Dim PrevMeltNo As String = "XXXXXXXXXXXX"

            ' New layout: a Process/Type/Weight/Amount view built from the working table
            ' SKMeltingTbl plus the Testing table, with each row's kind given by its Sno code.
            If ChkNewFormat.Checked = True Then
                ' Weight-details mode is switched off here, so the new-layout loop takes its plain
                ' EntryPoint and Amount branches. The columns hidden below receive no data in this
                ' layout.
                ChkWtDetails.Checked = False
                .Item(.Row, 1) = "Date"
                .Cols(1).Visible = False
                .Item(.Row, 2) = "Process"
                .Cols(2).Width = 185
                .Item(.Row, 3) = "Type"
                .Cols(3).Width = 45
                .Item(.Row, 4) = "Weight"
                .Cols(4).Width = 115
                .Item(.Row, 5) = "LessWeight"
                .Cols(5).Visible = False
                .Item(.Row, 6) = "NetWeight"
                .Cols(6).Visible = False
                .Item(.Row, 7) = "Purity"
                .Cols(7).Visible = False
                .Item(.Row, 8) = "PureWeight"
                .Cols(8).Visible = False
                .Item(.Row, 9) = "Rate"
                .Cols(9).Visible = False
                .Item(.Row, 10) = "Amount"
                .Cols(10).Width = 125
                .Item(.Row, 11) = "Others"
                .Cols(11).Visible = False
                ' The working table is cleared by name before SKCREATE, because SELECT INTO needs
                ' its target not to exist. The name carries Node_ID, so views with different
                ' Node_ID values write different tables.
                SKCLEAR("SKMeltingTbl" & Trim(Node_ID), RepTranCon)
                ' First branch of the SELECT INTO: records from other entry points, copied with
                ' null Mel* columns so they belong to no melting. Every branch skips rows marked
                ' de = 'Y'. None of the branches applies the form's date range or metal; only the
                ' melting-number filter narrows them.
                Str = "Select de,Null MelBillNo,Null MelRefNo,Null MelRecIssNo,BillNo,SettBillNo,RefNo,SettRefNo,RecIssNo,SettRecIssNo,RecIss,Entrypoint,Weight,Amount,Btype,Flag into " & RepTranDB & ".Dbo.SKMeltingTbl" & Trim(Node_ID) & " from Melting where ISNULL(de,'')<>'Y' and ISNULL(EntryPoint,'') not in('EXCHANGING','TESTING','SEPERATING','MELTING')"
                ' The filter is added only when both the melting number and its bill number are
                ' filled. Each branch carries its own copy of the filter because each has its own
                ' WHERE.
                If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                    Str = Str & " and billno='" & RefNoSql & "'"
                End If
                ' Second branch: melting records with flag MELT and BType SEP take their Mel*
                ' columns from SettBillNo, SettRefNo and SettRecIssNo. They are therefore grouped
                ' under the melting they settle into, which is why the filter tests Settbillno
                ' here.
                Str += " Union aLl Select de,SettBillNo MelBillNo,SettRefNo MelRefNo,SettRecIssNo MelRecIssNo,BillNo,SettBillNo,RefNo,SettRefNo,RecIssNo,SettRecIssNo,RecIss,Entrypoint,Weight,Amount,Btype,Flag from Melting where ISNULL(de,'')<>'Y' and ISNULL(EntryPoint,'') in('MELTING')  and isnull(flag,'') in('MELT') and isnull(BType,'') in('SEP')"
                If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                    Str = Str & " and Settbillno='" & RefNoSql & "'"
                End If
                ' Third branch: melting records whose flag is not MELT and whose BType is not SEP
                ' count as their own melting, so Mel* copies BillNo, RefNo and RecIssNo. A record
                ' matching only one of those two tests falls into neither this branch nor the
                ' previous one.
                Str += " Union aLl Select de,BillNo MelBillNo,RefNo MelRefNo,RecIssNo MelRecIssNo,BillNo,SettBillNo,RefNo,SettRefNo,RecIssNo,SettRecIssNo,RecIss,Entrypoint,Weight,Amount,Btype,Flag from Melting where ISNULL(de,'')<>'Y' and ISNULL(EntryPoint,'') in('MELTING')  and isnull(flag,'') not in('MELT') and isnull(BType,'') not in('SEP')"
                If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                    Str = Str & " and billno='" & RefNoSql & "'"
                End If
                ' Fourth branch: separating records find their melting through the first
                ' MELTING/MELT/SEP record sharing their BillNo. With TOP 1 and no ORDER BY, a bill
                ' linked to several such records yields whichever row the server returns first.
                ' When no such record exists, the Mel* columns are null.
                Str += " Union aLl Select de,(Select Top 1 SettBillNo from Melting Where isnull(de,'')<>'Y' and BillNo=D.BillNo and entrypoint in('MELTING') and flag='MELT' and BType='SEP') MelBillNo,(Select Top 1 SettRefNo from Melting Where isnull(de,'')<>'Y' and BillNo=D.BillNo and entrypoint in('MELTING') and flag='MELT' and BType='SEP') MelRefNo,(Select Top 1 SettRecIssNo from Melting Where isnull(de,'')<>'Y' and BillNo=D.BillNo and entrypoint in('MELTING') and flag='MELT' and BType='SEP') MelRecIssNo,BillNo,SettBillNo,RefNo,SettRefNo,RecIssNo,SettRecIssNo,RecIss,Entrypoint,Weight,Amount,Btype,Flag from Melting D where ISNULL(de,'')<>'Y' and ISNULL(EntryPoint,'') in('SEPERATING')"
                If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                    Str = Str & " and BillNo in(Select Distinct BillNo from Melting where Settbillno='" & RefNoSql & "' and isnull(de,'')<>'Y' and entrypoint in('MELTING') and flag='MELT' and BType='SEP')"
                End If
                ' Fifth branch: exchanging and testing records form their own group, keyed by
                ' their own BillNo.
                Str += " Union aLl Select de,BillNo MelBillNo,RefNo MelRefNo,RecIssNo MelRecIssNo,BillNo,SettBillNo,RefNo,SettRefNo,RecIssNo,SettRecIssNo,RecIss,Entrypoint,Weight,Amount,Btype,Flag from Melting where ISNULL(de,'')<>'Y' and ISNULL(EntryPoint,'') in('EXCHANGING','TESTING')"
                If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                    Str = Str & " and billno='" & RefNoSql & "'"
                End If
                ' SKCREATE runs the SELECT INTO on TranCon, where Melting is read, while the
                ' target name is prefixed with RepTranDB. A False result stops here with a message
                ' and leaves the grid with only its header.
                If SKCREATE(Str, TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "K.Murali")
                Else
                    ' Sno 1 lists separating issues. The Process text is the first and last linked
                    ' Sales date, each as dd/mm/yyyy, followed by the BType in brackets. With no
                    ' linked Sales rows, MIN/MAX is null, so under SQL Server's default null
                    ' concatenation the whole text is null and the cell shows blank.
                    Str = "Select 1 Sno,MelBillNo MeltBillNos,MelRefNo,MelRecIssNo MeltRecIssNos,(Select convert(varchar,MIN(RDate),103) + '-'+ convert(varchar,Max(RDate),103) from " & TRANDB & ".Dbo.Sales Where MelRefno=D.RefNo and MelNo=D.BillNo) + '('+ ISNULL(BType,'') +')' EntryPoint,'I' RecIss,Weight,Amount from SKMeltingTbl" & Trim(Node_ID) & " d where isnull(de,'')<>'Y' and Entrypoint='SEPERATING' and RecIss='I' "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Melbillno='" & RefNoSql & "'"
                    End If
                    Str = Str & " union ALl"
                    ' Sno 9 is the issue subtotal for each melting, grouped on the three Mel*
                    ' columns.
                    Str = Str & " Select 9 Sno,MelBillNo MeltBillNos,MelRefNo,MelRecIssNo,'TOTAL' entryPoint,'I' RecIss,sum(Weight),sum(Amount) from SKMeltingTbl" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' and Entrypoint='SEPERATING' and RecIss='I' "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Melbillno='" & RefNoSql & "'"
                    End If
                    Str = Str & " group by MelBillNo,MelRefNo,MelRecIssNo "
                    Str = Str & " union ALl"
                    ' Sno 10 lists separating receipts one per record, in the same way Sno 1 lists
                    ' issues.
                    Str = Str & " Select 10 Sno,MelBillNo MeltBillNos,MelRefNo,MelRecIssNo,entryPoint,'R' RecIss,Weight,Amount from SKMeltingTbl" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' and Entrypoint='SEPERATING' and RecIss='R' "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Melbillno='" & RefNoSql & "'"
                    End If
                    Str = Str & " union ALl"
                    ' Sno 19 is the receipt subtotal for each melting, matching Sno 9 for issues.
                    Str = Str & " Select 19 Sno,MelBillNo MeltBillNos,MelRefNo,MelRecIssNo,'TOTAL' entryPoint,'R' RecIss,sum(Weight),Sum(Amount) from SKMeltingTbl" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' and Entrypoint='SEPERATING' and RecIss='R' "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Melbillno='" & RefNoSql & "'"
                    End If
                    Str = Str & " group by MelBillNo,MelRefNo,MelRecIssNo "
                    Str = Str & " union ALl"
                    ' Sno 20 collapses the melting receipts into one summed line per melting.
                    Str = Str & " Select 20 Sno,MelBillNo MeltBillNos,MelRefNo,MelRecIssNo,'MELTING' entryPoint,'R' RecIss,sum(Weight),sum(Amount) from SKMeltingTbl" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' and Entrypoint='MELTING' and RecIss='R' "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Melbillno='" & RefNoSql & "'"
                    End If
                    Str = Str & " group by MelBillNo,MelRefNo,MelRecIssNo "
                    Str = Str & " union ALl"
                    ' Sno 21 and 22 list melting issues one by one, with BType MT records last.
                    ' Sno 21 appends the BType to the process text, separated by a hyphen.
                    Str = Str & " Select 21 Sno,MelBillNo MeltBillNos,MelRefNo,MelRecIssNo,entryPoint + '-'+ ISNULL(BType,''),'I' RecIss,Weight,Amount from SKMeltingTbl" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' and Entrypoint='MELTING' and RecIss='I' and ISNULL(Btype,'') not in('MT') "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Melbillno='" & RefNoSql & "'"
                    End If
                    Str = Str & " union ALl"
                    Str = Str & " Select 22 Sno,MelBillNo MeltBillNos,MelRefNo,MelRecIssNo,entryPoint,'I' RecIss,Weight,Amount from SKMeltingTbl" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' and Entrypoint='MELTING' and RecIss='I' and ISNULL(Btype,'') in('MT') "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Melbillno='" & RefNoSql & "'"
                    End If
                    Str = Str & " union ALl"
                    ' Sno 23 to 34 come from the Testing table, and their group key is the Testing
                    ' record's own BillNo, so they join that bill's group. Sno 23 adds a stone
                    ' line when either the stone weight or the stone amount is non-zero.
                    Str = Str & " Select 23 Sno,BillNo MeltBillNos,RefNo MelRefNo,RecIssNo MelRecIssNo,'MD-EXCHANGE' entryPoint,'R' RecIss,ISNULL(StnWt,0) Weight,ISNULL(StoneAmt,0) Amount from " & TRANDB & ".Dbo.Testing D where isnull(de,'')<>'Y' and Entrypoint='EXCHANGING' and (ISNULL(StnWt,0)<>0 or ISNULL(StoneAmt,0)<>0) "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and billno='" & RefNoSql & "'"
                    End If
                    Str = Str & " union ALl"
                    ' Sno 24 is the net weight received in the exchange. Its amount is null, so
                    ' the Amount cell stays blank.
                    Str = Str & " Select 24 Sno,BillNo MeltBillNos,RefNo MelRefNo,RecIssNo MelRecIssNo,entryPoint,'R' RecIss,ISNULL(NetWeight,0) Weight,Null Amount from " & TRANDB & ".Dbo.Testing D where isnull(de,'')<>'Y' and Entrypoint='EXCHANGING' and ISNULL(NetWeight,0)<>0 "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and billno='" & RefNoSql & "'"
                    End If
                    Str = Str & " union ALl"
                    ' Sno 30 and 31 are text-only lines: purity, and commission taken from Wastage
                    ' with a % sign. Their null Weight shows as 0.000 and their null Amount as
                    ' blank. Sno 31 is left out when Wastage is zero.
                    Str = Str & " Select 30 Sno,BillNo MeltBillNos,RefNo MelRefNo,RecIssNo MelRecIssNo,'Purity : ' + cast(Purity as Varchar(50))  entryPoint,'' RecIss,Null Weight,Null Amount from " & TRANDB & ".Dbo.Testing D where isnull(de,'')<>'Y' and Entrypoint='EXCHANGING' "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and billno='" & RefNoSql & "'"
                    End If
                    Str = Str & " union ALl"
                    Str = Str & " Select 31 Sno,BillNo MeltBillNos,RefNo MelRefNo,RecIssNo MelRecIssNo,'Comm : ' + cast(Wastage as varchar(50)) + '%' entryPoint,'' RecIss,Null Weight,Null Amount from " & TRANDB & ".Dbo.Testing d where isnull(de,'')<>'Y' and Entrypoint='EXCHANGING' and ISNULL(Wastage,0)<>0 "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and billno='" & RefNoSql & "'"
                    End If
                    Str = Str & " union ALl"
                    ' Sno 33 is the converted (pure) weight received in the exchange.
                    Str = Str & " Select 33 Sno,BillNo MeltBillNos,RefNo MelRefNo,RecIssNo MelRecIssNo,entryPoint+'-PURE','R' RecIss,ISNULL(ConWeight,0) Weight,Null Amount from " & TRANDB & ".Dbo.Testing D where isnull(de,'')<>'Y' and Entrypoint='EXCHANGING' and ISNULL(ConWeight,0)<>0 "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and billno='" & RefNoSql & "'"
                    End If
                    Str = Str & " union ALl"
                    ' Sno 34 puts the exchange Rate into the Weight column, so it is shown with
                    ' three decimals under Weight, next to its Amount.
                    Str = Str & " Select 34 Sno,BillNo MeltBillNos,RefNo MelRefNo,RecIssNo MelRecIssNo,entryPoint+'-RATE','R' RecIss,ISNULL(Rate,0) Weight,Amount from " & TRANDB & ".Dbo.Testing D where isnull(de,'')<>'Y' and Entrypoint='EXCHANGING' and ISNULL(Rate,0)<>0 "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and billno='" & RefNoSql & "'"
                    End If
                    Str = Str & " union ALl"
                    ' Sno 50 repeats the separating issue total, and the read loop adds these rows
                    ' into the issue totals. Rows sort by Sno within a melting, so this total is
                    ' counted before that melting's Sno 99 row uses it for the percentage.
                    Str = Str & " Select 50 Sno,MelBillNo MeltBillNos,MelRefNo,MelRecIssNo,'TOTAL ISSUE' entryPoint,'I' RecIss,sum(Weight),sum(Amount) from SKMeltingTbl" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' and Entrypoint='SEPERATING' and RecIss='I' "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Melbillno='" & RefNoSql & "'"
                    End If
                    Str = Str & " group by MelBillNo,MelRefNo,MelRecIssNo "
                    Str = Str & " union ALl"
                    ' Sno 51 is the receipt total over separating and exchanging records of the
                    ' working table, and it feeds the receipt totals. The Testing-table lines (Sno
                    ' 23 to 34) are not part of this sum.
                    Str = Str & " Select 51 Sno,MelBillNo MeltBillNos,MelRefNo,MelRecIssNo,'TOTAL RECEIPT' entryPoint,'R' RecIss,sum(Weight),Sum(Amount) from SKMeltingTbl" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' and Entrypoint in('SEPERATING','EXCHANGING') and RecIss='R' "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Melbillno='" & RefNoSql & "'"
                    End If
                    Str = Str & " group by MelBillNo,MelRefNo,MelRecIssNo "
                    Str = Str & " union ALl"
                    ' Sno 99 is receipt amounts minus issue amounts over separating and exchanging
                    ' records. Any RecIss other than 'R' counts as an issue, and a null amount
                    ' counts as 0. The label is LOSS when negative and PROFIT otherwise, including
                    ' 0. For example, receipts of 12,000 and issues of 11,500 give PROFIT 500.
                    Str = Str & " Select 99 Sno,MelBillNo MeltBillNos,MelRefNo,MelRecIssNo,(Case when Sum(Case when RecIss='R' then isnull(Amount,0) Else ISNULL(Amount,0)*-1 end)<0 then 'LOSS' else 'PROFIT' end) entryPoint,'' RecIss,Null Weight,Sum(Case when RecIss='R' then isnull(Amount,0) Else ISNULL(Amount,0)*-1 end) from SKMeltingTbl" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' and Entrypoint in('SEPERATING','EXCHANGING') "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Melbillno='" & RefNoSql & "'"
                    End If
                    Str = Str & "  group by MelBillNo,MelRefNo,MelRecIssNo "
                    ' Ordering by group key and then Sno keeps each melting's lines together in
                    ' the code order above. The read loop relies on this to detect group breaks
                    ' and to see Sno 50 before Sno 99.
                    Str = Str & " Order By MeltBillNos,Sno"
                    ' The working table is named here without a database prefix, so this query
                    ' runs on RepTranCon rather than on TranCon.
                    SmdsA = SKDATA(Str, RepTranCon)

                    ' Single pass over the reader: each record adds one grid row, and a change of
                    ' MeltBillNos first inserts a header row.
                    Do While SmdsA.Read
                        ' Group break: the comparison uses trimmed, upper-cased bill numbers, so
                        ' differences in case or padding do not split a group. Per-melting totals
                        ' restart here.
                        If UCase(Trim(PrevBDate)) <> UCase(Trim(SmdsA.Item("MeltBillNos") & "")) Then
                            IssInt = 0
                            ReceipInt = 0
                            ProfitLossInt = 0
                            IssWtInt = 0
                            ReceipWtInt = 0

                            .Rows.Count += 1
                            .Row = .Rows.Count - 1
                            ' The header row is added even when the melting's receipt/issue number
                            ' is empty. It then stays blank and unstyled as a separator.
                            If Trim(SmdsA.Item("MeltRecIssNos") & "") <> "" Then
                                .Item(.Row, 2) = "Melt.No : " & Trim(SmdsA.Item("MeltRecIssNos") & "")
                                For llI = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, llI, NStyleSKYY)
                                Next
                            End If
                            ' The key is stored trimmed and upper-cased to match the comparison
                            ' above.
                            PrevBDate = UCase(Trim((SmdsA.Item("MeltBillNos") & "")))
                        End If
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        ' ChkWtDetails was cleared at the start of this layout, so the Else
                        ' branches run here.
                        If ChkWtDetails.Checked = True Then
                            .Item(.Row, 2) = IIf(Trim(SmdsA.Item("BTypeDetails") & "") = "", Trim(SmdsA.Item("EntryPoint") & ""), Trim(SmdsA.Item("BTypeDetails") & ""))
                        Else
                            .Item(.Row, 2) = Trim(SmdsA.Item("EntryPoint") & "")
                        End If
                        .Item(.Row, 3) = Trim(SmdsA.Item("RecIss") & "")
                        ' Weight is shown to three decimals. A null becomes 0, so text-only lines
                        ' show 0.000.
                        .Item(.Row, 4) = Format(Val(SmdsA.Item("Weight") & ""), "0.000")
                        If ChkWtDetails.Checked = True Then
                            If Val(SmdsA.Item("Rate") & "") <> 0 Then
                                .Item(.Row, 9) = IIf(Val(SmdsA.Item("Rate") & "") = 0, "", Format(Val(SmdsA.Item("Rate") & ""), "0.00"))
                                .Item(.Row, 10) = IIf(Val(SmdsA.Item("Amount") & "") = 0, "", Format(Val(SmdsA.Item("Amount") & ""), "0"))
                                .Item(.Row, 11) = IIf(Val(SmdsA.Item("Others") & "") = 0, "", Format(Val(SmdsA.Item("Others") & ""), "0"))
                            End If
                        Else
                            ' Amount is rounded to a whole number and left blank when it is zero.
                            .Item(.Row, 10) = IIf(Val(SmdsA.Item("Amount") & "") = 0, "", Format(Val(SmdsA.Item("Amount") & ""), "0"))
                        End If
                        ' Totals come only from the Sno 50, 51 and 99 rows, never from detail
                        ' lines, so each amount is counted once per melting.
                        If Val(SmdsA.Item("Sno") & "") = 50 Then
                            IssWtInt = Val(IssWtInt) + Val(SmdsA.Item("Weight") & "")
                            IssInt = Val(IssInt) + Val(SmdsA.Item("Amount") & "")

                            GrandTotalIssueWtInt = Val(GrandTotalIssueWtInt) + Val(SmdsA.Item("Weight") & "")
                            GrandTotalIssueInt = Val(GrandTotalIssueInt) + Val(SmdsA.Item("Amount") & "")
                        ElseIf Val(SmdsA.Item("Sno") & "") = 51 Then
                            ReceipWtInt = Val(ReceipWtInt) + Val(SmdsA.Item("Weight") & "")
                            ReceipInt = Val(ReceipInt) + Val(SmdsA.Item("Amount") & "")

                            GrandTotalReceiptWtInt = Val(GrandTotalReceiptWtInt) + Val(SmdsA.Item("Weight") & "")
                            GrandTotalReceiptInt = Val(GrandTotalReceiptInt) + Val(SmdsA.Item("Amount") & "")
                        ElseIf Val(SmdsA.Item("Sno") & "") = 99 Then
                            ProfitLossInt = Val(ProfitLossInt) + Val(SmdsA.Item("Amount") & "")
                            GrandProfitLossInt = Val(GrandProfitLossInt) + Val(SmdsA.Item("Amount") & "")
                        End If
                        If Val(SmdsA.Item("Sno") & "") = 999 Or Val(SmdsA.Item("Sno") & "") = 9999 Then
                            For llI = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, llI, NStyleSKBl)
                            Next
                        End If

                        If Val(SmdsA.Item("Sno") & "") = 99 Then
                            If Val(SmdsA.Item("Amount") & "") < 0 Then
                                For llI = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, llI, NStyleR)
                                Next
                            Else
                                For llI = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, llI, NStyleGreen)
                                Next
                            End If
                            ' The percentage is the profit over the same melting's issue total. It
                            ' is skipped when either value is zero, which avoids dividing by zero.
                            ' For example, a profit of 500 on issues of 20,000 shows PROFIT (2.50
                            ' %).
                            If Val(ProfitLossInt) <> 0 And Val(IssInt) <> 0 Then
                                .Item(.Row, 2) = Trim(.Item(.Row, 2)) & " (" & Format(Val(Val(Val(ProfitLossInt) / Val(IssInt)) * 100), "0.00") & " %)"
                            End If
                        ElseIf Val(SmdsA.Item("Sno") & "") = 50 Then
                            For llI = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, llI, NStyleSKBl)
                            Next
                        ElseIf Val(SmdsA.Item("Sno") & "") = 51 Then
                            For llI = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, llI, NStyleOrange)
                            Next
                        ElseIf Val(SmdsA.Item("Sno") & "") = 9 Then
                            For llI = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, llI, NStyleSKBl)
                            Next
                        ElseIf Val(SmdsA.Item("Sno") & "") = 19 Then
                            For llI = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, llI, NStyleOrange)
                            Next
                        End If
                    Loop
                    ' Grand rows are written only when they have something to show. Their weights
                    ' are formatted without decimals, unlike the detail lines.
                    If Val(GrandTotalIssueInt) <> 0 Or Val(GrandTotalIssueWtInt) <> 0 Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 2) = "GRAND TOTAL (ISSUE)"
                        .Item(.Row, 10) = Format(Val(GrandTotalIssueInt), "0")
                        .Item(.Row, 4) = Format(Val(GrandTotalIssueWtInt), "0")
                        For llI = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, llI, NStyleSKBl)
                        Next
                    End If
                    If Val(GrandTotalReceiptInt) <> 0 Or Val(GrandTotalReceiptWtInt) <> 0 Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 2) = "GRAND TOTAL (RECEIPT)"
                        .Item(.Row, 10) = Format(Val(GrandTotalReceiptInt), "0")
                        .Item(.Row, 4) = Format(Val(GrandTotalReceiptWtInt), "0")
                        For llI = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, llI, NStyleOrange)
                        Next
                    End If
                    ' A grand profit/loss of zero is skipped entirely. Otherwise the sign picks
                    ' the label and colour.
                    If Val(GrandProfitLossInt) <> 0 Then
                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        If Val(GrandProfitLossInt) >= 0 Then
                            .Item(.Row, 2) = "GRAND PROFIT"
                            For llI = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, llI, NStyleGreen)
                            Next
                        Else
                            .Item(.Row, 2) = "GRAND LOSS"
                            For llI = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, llI, NStyleR)
                            Next
                        End If
                        .Item(.Row, 10) = Format(Val(GrandProfitLossInt), "0")
                        ' The percentage uses the grand issue total. For example, -300 on issues
                        ' of 15,000 shows GRAND LOSS (-2.00 %).
                        If Val(GrandProfitLossInt) <> 0 And Val(GrandTotalIssueInt) <> 0 Then
                            .Item(.Row, 2) = Trim(.Item(.Row, 2)) & " (" & Format(Val(Val(Val(GrandProfitLossInt) / Val(GrandTotalIssueInt)) * 100), "0.00") & " %)"
                        End If
                    End If
                    ' The widths set in the header block are replaced by sizes fitted to the
                    ' content.
                    .AutoSizeCols()
                End If
            Else
                ' Old layout: a working table SKMeltRep built from up to three UNION branches,
                ' then read back with per-melting and grand summary rows. This first branch takes
                ' records in the date range whose own BillNo is an MT melting of the chosen metal
                ' in the same range, grouped under that BillNo.
                Str = "select isnull(BType,'') BType,(Select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=isnull(BType,'')) BtypeDetails,RecIssNo MeltRecIssNos,BillNo MeltBillNos,BillNo,RecIss,Entrypoint,Weight,LessWeight,NetWeight,purity,PureWeight,Rate,Others,Amount,conpurity,conweight,RDate,UpDated,UpTime "
                ' SELECT INTO places the rows in RepTranDB under a name carrying Node_ID.
                Str += " into " & RepTranDB & ".Dbo.SKMeltRep" & Trim(Node_ID)
                Str += " from melting D where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                    Str = Str & " and billno='" & RefNoSql & "'"
                End If
                ' The inner query finds MT meltings of the chosen metal. An unmatched metal name
                ' makes the Metal subquery null, so no record qualifies.
                Str += " and BillNo in(select distinct BillNo from Melting "
                Str += " where entrypoint in('MELTING') and flag='MT' and BType='MT' and ISNULL(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                Str += " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & MetalSql & "')  "
                Str += " group by BillNo) "
                ' In weight-details mode, records with BType Sep, TES, MT or TRE are left out of
                ' this first branch.
                If ChkWtDetails.Checked = True Then
                    Str += " and ISNULL(Btype,'') not in('Sep','TES','MT','TRE')"
                End If
                ' Without weight details, the second branch adds records that settle into such a
                ' melting, grouped under their SettBillNo.
                If ChkWtDetails.Checked = False Then
                    Str += " union "
                    Str += " select isnull(BType,'') BType,(Select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=isnull(BType,'')) BtypeDetails,SettRecIssNo MeltRecIssNos,SettBillNo MeltBillNos,BillNo,RecIss,Entrypoint,Weight,LessWeight,NetWeight,purity,PureWeight,Rate,Others,Amount,conpurity,conweight,RDate,UpDated,UpTime "
                    Str += " from melting D where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Settbillno='" & RefNoSql & "' "
                    End If
                    Str += " and SettBillNo in(select distinct BillNo from Melting "
                    Str += " where entrypoint in('MELTING') and flag='MT' and BType='MT' and ISNULL(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    Str += " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & MetalSql & "')  "
                    Str += " group by BillNo) "
                Else
                    ' With weight details, the second branch instead adds separating receipts in
                    ' range for the metal that have no SettBillNo of their own. Their group key is
                    ' borrowed from the first other record with the same BillNo that does have
                    ' one, and stays null if there is none.
                    Str += " union "
                    Str += " select isnull(BType,'') BType,(Select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=isnull(BType,'')) BtypeDetails,(select top 1 SettRecIssNo from Melting where ISNULL(de,'')<>'Y' and ISNULL(SettBillNo,'')<>'' and BillNo=D.BillNo) MeltRecIssNos,(select top 1 SettBillNo from Melting where ISNULL(de,'')<>'Y' and ISNULL(SettBillNo,'')<>'' and BillNo=D.BillNo) MeltBillNos,BillNo,RecIss,Entrypoint,Weight,LessWeight,NetWeight,purity,PureWeight,Rate,Others,Amount,conpurity,conweight,RDate,UpDated,UpTime "
                    Str += " from melting D where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' and isnull(Entrypoint,'') in('SEPERATING') "
                    If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                        Str = Str & " and Settbillno='" & RefNoSql & "' "
                    End If
                    Str += " and isnull(SettBillNo,'') in('') "
                    Str += " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & MetalSql & "')  "
                End If
                ' Third branch: every record in range that shares a BillNo with a record settling
                ' into an MT melting of the chosen metal, grouped through the same
                ' first-SettBillNo lookup. UNION rather than UNION ALL means a record picked up by
                ' more than one branch with the same values appears once.
                Str += " union "
                Str += " select isnull(BType,'') BType,(Select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=isnull(BType,'')) BtypeDetails,(select top 1 SettRecIssNo from Melting where ISNULL(de,'')<>'Y' and ISNULL(SettBillNo,'')<>'' and BillNo=D.BillNo) MeltRecIssNos,(select top 1 SettBillNo from Melting where ISNULL(de,'')<>'Y' and ISNULL(SettBillNo,'')<>'' and BillNo=D.BillNo) MeltBillNos,BillNo,RecIss,Entrypoint,Weight,LessWeight,NetWeight,purity,PureWeight,Rate,Others,Amount,conpurity,conweight,RDate,UpDated,UpTime "
                Str += " from melting D where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                Str += " and BillNo in(select BillNo from Melting where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                If (Trim(TxtMeltingNo.Text) <> "") And (Trim(TxtMeltRefNo.Text) <> "") Then
                    Str = Str & " and Settbillno='" & RefNoSql & "'"
                End If
                Str += " and Settbillno in(select distinct BillNo from Melting "
                Str += " where entrypoint in('MELTING') and flag='MT' and BType='MT' and ISNULL(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                Str += " and Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & MetalSql & "')  "
                Str += " group by BillNo) "
                Str += ")"
                ' The closing bracket above ends the BillNo subquery, so this SEP exclusion
                ' applies to the third branch only.
                If ChkWtDetails.Checked = True Then
                    Str += " and ISNULL(BType,'') not in('SEP')"
                End If
                Str += " order by MeltRecIssNos,RDate,UpDated,UpTime"

                ' The working table is cleared by name before SKCREATE, since SELECT INTO needs
                ' the target to be absent.
                SKCLEAR("SKMeltRep" & Trim(Node_ID), RepTranCon)
                ' A False result shows the message and leaves only the header row.
                If SKCREATE(Str, TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "K.Murali")
                Else

                    ' Detail records pass through with Sno 0 and Rno 0. The loop sums money only
                    ' for rows carrying both zeros.
                    Str = "Select BType,BTypeDetails,MeltRecIssNos,MeltBillNos,Billno,RecIss,EntryPoint,Weight,LessWeight,NetWeight,Purity,PureWeight,Rate,Others,Amount,ConPurity,ConWeight,RDate,UpDated,UpTime,0 Sno,0 Rno"
                    Str += " from SKMeltRep" & Trim(Node_ID)
                    ' The per-melting ISSUE line (Rno 100) sums weights only for records whose
                    ' entry point is not TESTING, MELTING or ASSEMBLING, while Amount and
                    ' ConWeight sum all issue records. It shows the group's earliest date.
                    Str += " union all select Null BType,Null BTypeDetails,MeltRecIssNos,MeltBillNos,Null Billno,Null RecIss,'ISSUE' EntryPoint,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then Weight else 0 end) Weight,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then LessWeight else 0 end) LessWeight,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then NetWeight else 0 end) NetWeight,Null Purity,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then PureWeight else 0 end) PureWeight,Null Rate,Null Others,sum(Amount) Amount,Null ConPurity,sum(ConWeight) ConWeight,min(RDate) RDate,MIN(UpDated) UpDated,MIN(UpTime) UpTime,0 Sno,100 Rno"
                    Str += " from SKMeltRep" & Trim(Node_ID)
                    Str += " where isnull(Reciss,'')='I' "
                    Str += " group by MeltRecIssNos,MeltBillNos "
                    ' The per-melting RECEIPT line (Rno 101) follows the same weight rule over
                    ' every record whose RecIss is not 'I', nulls included.
                    Str += " union all select Null BType,Null BTypeDetails,MeltRecIssNos,MeltBillNos,Null Billno,Null RecIss,'RECEIPT' EntryPoint,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then Weight else 0 end) Weight,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then LessWeight else 0 end) LessWeight,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then NetWeight else 0 end) NetWeight,Null Purity,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then PureWeight else 0 end) PureWeight,Null Rate,Null Others,sum(Amount) Amount,Null ConPurity,sum(ConWeight) ConWeight,min(RDate) RDate,MIN(UpDated) UpDated,MIN(UpTime) UpTime,0 Sno,101 Rno"
                    Str += " from SKMeltRep" & Trim(Node_ID)
                    Str += " where isnull(Reciss,'')<>'I' "
                    Str += " group by MeltRecIssNos,MeltBillNos "

                    Str += " union all"
                    ' Grand rows carry Sno 999 and null group columns, so they sort after every
                    ' melting and are painted cyan. ISSUE TOTAL sums all issue records under the
                    ' same weight rule.
                    Str += " select Null BType,Null BTypeDetails,Null MeltRecIssNos,Null MeltBillNos,Null Billno,Null RecIss,'ISSUE TOTAL' EntryPoint,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then Weight else 0 end) Weight,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then LessWeight else 0 end) LessWeight,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then NetWeight else 0 end) NetWeight,Null Purity,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then PureWeight else 0 end) PureWeight,Null Rate,Null Others,sum(Amount) Amount,Null ConPurity,sum(ConWeight) ConWeight,Null RDate,Null UpDated,Null UpTime,999 Sno,999 Rno"
                    Str += " from SKMeltRep" & Trim(Node_ID)
                    Str += " where isnull(RecIss,'')='I'"

                    Str += " union all"
                    ' ISSUE-DIRECT TOTAL sums weights from MELTING records only, and takes only
                    ' those with RecIss 'R'.
                    Str += " select Null BType,Null BTypeDetails,Null MeltRecIssNos,Null MeltBillNos,Null Billno,Null RecIss,'ISSUE-DIRECT TOTAL' EntryPoint,sum(case when isnull(EntryPoint,'') in('MELTING') then Weight else 0 end) Weight,sum(case when isnull(EntryPoint,'') in('MELTING') then LessWeight else 0 end) LessWeight,sum(case when isnull(EntryPoint,'') in('MELTING') then NetWeight else 0 end) NetWeight,Null Purity,sum(case when isnull(EntryPoint,'') in('MELTING') then PureWeight else 0 end) PureWeight,Null Rate,Null Others,sum(Amount) Amount,Null ConPurity,sum(ConWeight) ConWeight,Null RDate,Null UpDated,Null UpTime,999 Sno,999 Rno"
                    Str += " from SKMeltRep" & Trim(Node_ID)
                    Str += " where isnull(RecIss,'')='R' and entrypoint in('MELTING')"

                    ' RECEIPT TOTAL mirrors the RECEIPT lines over the whole table. Without GROUP
                    ' BY, each grand row is returned even when the table is empty, and its null
                    ' weights show as 0.000.
                    Str += " union all select Null BType,Null BTypeDetails,Null MeltRecIssNos,Null MeltBillNos,Null Billno,Null RecIss,'RECEIPT TOTAL' EntryPoint,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then Weight else 0 end) Weight,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then LessWeight else 0 end) LessWeight,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then NetWeight else 0 end) NetWeight,Null Purity,sum(case when isnull(EntryPoint,'') not in('TESTING','MELTING','ASSEMBLING') then PureWeight else 0 end) PureWeight,Null Rate,Null Others,sum(Amount) Amount,Null ConPurity,sum(ConWeight) ConWeight,Null RDate,Null UpDated,Null UpTime,999 sno,9999 Rno"
                    Str += " from SKMeltRep" & Trim(Node_ID)
                    Str += " where isnull(RecIss,'')<>'I'"
                    ' Sorting by Sno first puts all melting rows before the grand rows. Within a
                    ' melting, Rno keeps detail lines (0) ahead of the ISSUE (100) and RECEIPT
                    ' (101) lines, and details run by date and update stamp.
                    Str += " order by sno,MeltRecIssNos,Rno,RDate,UpDated,UpTime"
                    SmdsA = SKDATA(Str, RepTranCon)
                    ' Same single pass as the new layout, except that a melting's profit/loss line
                    ' is written when the next group starts.
                    Do While SmdsA.Read
                        ' When the key changes, the finished melting's result is written first.
                        ' The grand rows carry a null key, so reaching them closes the last
                        ' melting the same way and adds one blank separator row.
                        If UCase(Trim(PrevBDate)) <> UCase(Trim(SmdsA.Item("MeltBillNos") & "")) Then
                            If ChkWtDetails.Checked = False Then
                                ' This is skipped in weight-details mode, and for a group with
                                ' nothing summed, as at the first break.
                                If Val(ReceipInt) <> 0 Or Val(IssInt) <> 0 Or Val(ProfitLossInt) <> 0 Then
                                    .Rows.Count += 1
                                    .Row = .Rows.Count - 1
                                    ' Result = receipts - (issues + ProfitLossInt), where
                                    ' ProfitLossInt is receipt Others minus issue Others. For
                                    ' example, receipts of 10,500, issues of 10,000 and Others of
                                    ' 200 on receipts give 10,500 - 10,200 = 300, shown as Profit
                                    ' 300. A result of exactly 0 is labelled Loss.
                                    If Val(Val(ReceipInt) - Val(Val(IssInt) + Val(ProfitLossInt))) > 0 Then
                                        .Item(.Row, 2) = "Profit"
                                        For llI = 0 To .Cols.Count - 1
                                            .SetCellStyle(.Row, llI, NStyleGreen)
                                        Next
                                    Else
                                        .Item(.Row, 2) = "Loss"
                                        For llI = 0 To .Cols.Count - 1
                                            .SetCellStyle(.Row, llI, NStyleR)
                                        Next
                                    End If
                                    .Item(.Row, 10) = Format(Val(Val(ReceipInt) - Val(Val(IssInt) + Val(ProfitLossInt))), "0")
                                End If
                            End If
                            ' Per-melting money sums restart after the result row is written.
                            IssInt = 0
                            ReceipInt = 0
                            ProfitLossInt = 0

                            .Rows.Count += 1
                            .Row = .Rows.Count - 1
                            If Trim(SmdsA.Item("MeltRecIssNos") & "") <> "" Then
                                .Item(.Row, 2) = "Melt.No : " & Trim(SmdsA.Item("MeltRecIssNos") & "")
                                For llI = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, llI, NStyleSKYY)
                                Next
                            End If
                            PrevBDate = UCase(Trim((SmdsA.Item("MeltBillNos") & "")))
                        End If

                        .Rows.Count += 1
                        .Row = .Rows.Count - 1
                        ' Grand rows have a null RDate and so get no date.
                        If Trim(SmdsA.Item("RDate") & "") <> "" Then
                            .Item(.Row, 1) = Format(SmdsA.Item("RDate"), "dd/MMM/yyyy")
                        End If
                        ' In weight-details mode, the Flag description replaces the entry point
                        ' when the lookup found one.
                        If ChkWtDetails.Checked = True Then
                            .Item(.Row, 2) = IIf(Trim(SmdsA.Item("BTypeDetails") & "") = "", Trim(SmdsA.Item("EntryPoint") & ""), Trim(SmdsA.Item("BTypeDetails") & ""))
                        Else
                            .Item(.Row, 2) = Trim(SmdsA.Item("EntryPoint") & "")
                        End If
                        .Item(.Row, 3) = Trim(SmdsA.Item("RecIss") & "")
                        .Item(.Row, 4) = Format(Val(SmdsA.Item("Weight") & ""), "0.000")
                        ' Zero less-weight and zero purity are left blank, while net and pure
                        ' weight show three decimals.
                        .Item(.Row, 5) = IIf(Val(SmdsA.Item("LessWeight") & "") = 0, "", Format(Val(SmdsA.Item("LessWeight") & ""), "0.000"))
                        .Item(.Row, 6) = Format(Val(SmdsA.Item("NetWeight") & ""), "0.000")
                        .Item(.Row, 7) = IIf(Val(SmdsA.Item("Purity") & "") = 0, "", Format(Val(SmdsA.Item("Purity") & ""), "0.00"))
                        .Item(.Row, 8) = Format(Val(SmdsA.Item("PureWeight") & ""), "0.000")
                        ' With weight details, rate, amount and others appear only on lines that
                        ' have a rate. Without weight details, each appears whenever it is
                        ' non-zero.
                        If ChkWtDetails.Checked = True Then
                            If Val(SmdsA.Item("Rate") & "") <> 0 Then
                                .Item(.Row, 9) = IIf(Val(SmdsA.Item("Rate") & "") = 0, "", Format(Val(SmdsA.Item("Rate") & ""), "0.00"))
                                .Item(.Row, 10) = IIf(Val(SmdsA.Item("Amount") & "") = 0, "", Format(Val(SmdsA.Item("Amount") & ""), "0"))
                                .Item(.Row, 11) = IIf(Val(SmdsA.Item("Others") & "") = 0, "", Format(Val(SmdsA.Item("Others") & ""), "0"))
                            End If
                        Else
                            .Item(.Row, 9) = IIf(Val(SmdsA.Item("Rate") & "") = 0, "", Format(Val(SmdsA.Item("Rate") & ""), "0.00"))
                            .Item(.Row, 10) = IIf(Val(SmdsA.Item("Amount") & "") = 0, "", Format(Val(SmdsA.Item("Amount") & ""), "0"))
                            .Item(.Row, 11) = IIf(Val(SmdsA.Item("Others") & "") = 0, "", Format(Val(SmdsA.Item("Others") & ""), "0"))
                        End If
                        ' Only detail rows (Sno 0, Rno 0) feed the sums, so the ISSUE/RECEIPT
                        ' summary lines are not counted twice. Receipts add their Others to
                        ' ProfitLossInt and issues subtract it.
                        If Val(SmdsA.Item("Sno") & "") = 0 And Val(SmdsA.Item("Rno") & "") = 0 Then
                            If UCase(Trim(SmdsA.Item("RecIss") & "")) = "R" Then
                                ReceipInt += Val(SmdsA.Item("Amount") & "")
                                ProfitLossInt += Val(SmdsA.Item("Others") & "")
                                GrandTotalReceiptInt += Val(SmdsA.Item("Amount") & "")
                                GrandProfitLossInt += Val(SmdsA.Item("Others") & "")
                            Else
                                IssInt += Val(SmdsA.Item("Amount") & "")
                                ProfitLossInt -= Val(SmdsA.Item("Others") & "")
                                GrandTotalIssueInt += Val(SmdsA.Item("Amount") & "")
                                GrandProfitLossInt -= Val(SmdsA.Item("Others") & "")
                            End If
                        End If
                        ' Grand rows (Sno 999) are painted cyan and per-melting ISSUE/RECEIPT
                        ' lines (Rno 100/101) rose. Detail lines keep the default style.
                        If Val(SmdsA.Item("Sno") & "") = 999 Or Val(SmdsA.Item("Sno") & "") = 9999 Then
                            For llI = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, llI, NStyleSKBl)
                            Next
                        ElseIf Val(SmdsA.Item("Rno") & "") = 100 Or Val(SmdsA.Item("Rno") & "") = 101 Then
                            For llI = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, llI, NStyleR)
                            Next
                        End If
                    Loop
                    ' After the last record, a group whose sums are still pending gets its result
                    ' row. Then the whole-report total is written with the same formula and the
                    ' same zero-as-loss rule over the grand sums.
                    If ChkWtDetails.Checked = False Then
                        If Val(ReceipInt) <> 0 Or Val(IssInt) <> 0 Or Val(ProfitLossInt) <> 0 Then
                            .Rows.Count += 1
                            .Row = .Rows.Count - 1
                            If Val(Val(ReceipInt) - Val(Val(IssInt) + Val(ProfitLossInt))) > 0 Then
                                .Item(.Row, 2) = "Profit"
                                For llI = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, llI, NStyleGreen)
                                Next
                            Else
                                .Item(.Row, 2) = "Loss"
                                For llI = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, llI, NStyleR)
                                Next
                            End If
                            .Item(.Row, 10) = Format(Val(Val(ReceipInt) - Val(Val(IssInt) + Val(ProfitLossInt))), "0")
                        End If
                        If Val(GrandTotalReceiptInt) <> 0 Or Val(GrandTotalIssueInt) <> 0 Or Val(GrandProfitLossInt) <> 0 Then
                            .Rows.Count += 1
                            .Row = .Rows.Count - 1
                            ' For example, grand receipts of 50,000, issues of 48,000 and net
                            ' Others of 1,000 give 50,000 - 49,000 = 1,000, labelled Total (
                            ' Profit ).
                            If Val(Val(GrandTotalReceiptInt) - Val(Val(GrandTotalIssueInt) + Val(GrandProfitLossInt))) > 0 Then
                                .Item(.Row, 2) = "Total ( Profit )"
                                For llI = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, llI, NStyleGreen)
                                Next
                            Else
                                .Item(.Row, 2) = "Total ( Loss )"
                                For llI = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, llI, NStyleR)
                                Next
                            End If
                            .Item(.Row, 10) = Format(Val(Val(GrandTotalReceiptInt) - Val(Val(GrandTotalIssueInt) + Val(GrandProfitLossInt))), "0")
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Exit minimises the form instead of closing it, so FormClosing does not run. ViewSet on the
    ''' main form is called directly instead.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Ctrl+P prints the grid with a heading built from the melting number and the date range.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim stiT As String
            Dim STidT As String
            stiT = ""
            STidT = ""
            ' A leading space is added and then trimmed back out. The bracketed part appears only
            ' when a melting number is present.
            STidT = STidT & " " & Trim(TxtMeltingNo.Text)

            If Trim(STidT) <> "" Then
                STidT = "[" & STidT & "]"
            End If
            stiT = "MELTING REPORT " & STidT & " FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            Dim pd As Printing.PrintDocument = Msf.PrintParameters.PrintDocument
            ' Portrait page. PrintDocument margins are in hundredths of an inch, so the left
            ' margin is half an inch, top and bottom one inch each, and the right a tenth of an
            ' inch.
            With pd.DefaultPageSettings
                .Landscape = False
                .Margins.Left = 50
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 10
            End With
            ' The first argument names the print document. The footer puts two tab characters
            ' before the page counter text.
            Msf.PrintGrid("MELTINGREPORT", CType(29, C1.Win.C1FlexGrid.PrintGridFlags), stiT, Chr(9) & Chr(9) & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' Export to Excel
            Dim SFD As New SaveFileDialog
            ' F4 exports: the chosen path is written as an Excel file, which is then opened in
            ' Excel if Excel can be started.
            Dim strFileName As String = ""
            SFD.Filter = "(*.xls)|*.xls"
            If SFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                strFileName = SFD.FileName
            End If
            SFD.Dispose()
            ' A cancelled dialog leaves the name empty, and the export ends here with a message
            ' before anything is written.
            If Trim(strFileName) = "" Then MsgBox("InValid File") : Exit Sub
            ' The file is saved before Excel is looked for, so it stays on disk even when Excel
            ' cannot be started.
            Msf.SaveExcel(strFileName, "MELTINGREPORT", 1)
            ' See if we can start Excel
            Dim appExcel = StartExcel()
            ' A StartExcel result of Nothing is treated as Excel not being installed.
            If appExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This " & "operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The saved workbook is opened in that Excel instance, and the window is made visible.
            appExcel.Workbooks.Open(strFileName)
            ' Make the object visible.
            appExcel.Visible = True
        End If
    End Sub

    Private Sub TxtMeltRefNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltRefNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Both key events on the bill-number box are swallowed. The box changes only through the
    ''' melting picker, or when Enter on a blank melting number clears it.
    ''' </summary>
    Private Sub TxtMeltRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMeltRefNo.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtMeltRefNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMeltRefNo.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtMeltRefNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltRefNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub MsfMeltNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfMeltNo.Click

    End Sub
End Class
