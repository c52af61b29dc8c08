''' <summary>
''' Lists customers' unpaid bills up to a chosen date and lets the user act on each bill.
''' CmdView_Click queries the Outstanding table and fills grid Msf with a merged title row, a header
''' row, one row per bill and a total row. Column 7 holds BillNo and column 8 holds CusCode; both
''' are hidden. Msf_KeyDown reads these two columns, plus the bill date text in column 4, to address
''' its updates, so the grid must first be built by CmdView_Click. Entering a customer ID or cell
''' number fills the address list and then rebuilds the grid through CmdView_Click.
''' </summary>
Public Class FrmCustomerFollowUpManual
    ''' <summary>
    ''' Running row counter that CmdView_Click resets to zero and uses to number the bill rows from
    ''' 1.
    ''' </summary>
    Dim r As Integer = 0
    Dim RowSet As Integer
    Dim DataFind, StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon, StrColumn, StrInsert As String
    Dim BooBranch, BooPCounter, BooProName, BooSubProName, BooTagtype As Boolean

    ''' <summary>
    ''' Each time the form is activated it resets its size and key preview, restores itself from
    ''' minimized, and minimizes the other open forms.
    ''' </summary>
    Private Sub FrmCustomerFollowUpManual_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except the one tagged "mainform" and any form whose Name matches
    ''' this form's Name.
    ''' </summary>
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            ' Uses And, not AndAlso, so both the Tag test and the Name test are evaluated for each
            ' form.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' Setting MdiParent makes the form open inside MainForm, and MainForm is shown so that the
    ''' child has a visible host.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub CmdExit_Click(sender As Object, e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' On close, shows MainForm's Picture1 again and calls ViewSet to restore the main window's
    ''' layout.
    ''' </summary>
    Private Sub FrmCustomerFollowUpManual_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub FrmCustomerFollowUpManual_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
    End Sub
    ''' <summary>
    ''' Rebuilds the whole grid from the database as of DtpToDate, optionally limited to the
    ''' customer whose short name is in TxtCusID.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim SN1, SN2 As C1.Win.C1FlexGrid.CellStyle
        Dim SR As C1.Win.C1FlexGrid.CellStyle
        Dim SysSql As String = ""
        Dim SqlConn As New SqlClient.SqlConnection
        Dim SqlCmd As SqlClient.SqlCommand
        Dim SqlDr As SqlClient.SqlDataReader
        Dim store As String

        store = ""
        SqlConn.ConnectionString = TranStr
        SqlConn.Open()

        With Msf
            Dim Nor As New System.Drawing.Font("Times New Roman", 12, FontStyle.Regular)
            Dim test As New System.Drawing.Font("Times New Roman", 12, FontStyle.Bold)
            Dim FontBold As New System.Drawing.Font("Times New Roman", 14, FontStyle.Bold)
            Dim S0 As C1.Win.C1FlexGrid.CellStyle = Nothing
            S0 = .Styles.Add("Font1")
            S0.Font = test
            S0.ForeColor = Color.Black

            Dim S1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            S1 = .Styles.Add("CRight1")
            S1.Font = test
            S1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            SN2 = Nothing
            SN2 = .Styles.Add("CLeft1")
            SN2.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            SN2.Font = test
            S0.ForeColor = Color.Black

            Dim SF16 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SF16 = .Styles.Add("Font2")
            SF16.Font = test
            ' The colours and fonts of several styles come from form labels, so the grid follows
            ' the labels' look.
            SF16.ForeColor = Label4.ForeColor

            Dim FontSBold As C1.Win.C1FlexGrid.CellStyle = Nothing
            FontSBold = .Styles.Add("Font3")
            FontSBold.Font = FontBold
            FontSBold.ForeColor = Label4.ForeColor
            Dim FontSmall As C1.Win.C1FlexGrid.CellStyle = Nothing
            FontSmall = .Styles.Add("SmallFont")
            FontSmall.Font = Label4.Font
            FontSmall.ForeColor = Label4.ForeColor

            Dim S As C1.Win.C1FlexGrid.CellStyle = Nothing
            ' This style, built from Label29's font, is the one later applied to every cell of the
            ' title row.
            S = .Styles.Add("bigFont")
            S.Font = Label29.Font
            S.ForeColor = Label1.ForeColor

            Dim SN As C1.Win.C1FlexGrid.CellStyle = Nothing
            SN = .Styles.Add("CLeft")
            SN.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            Dim SC As C1.Win.C1FlexGrid.CellStyle = Nothing
            SC = .Styles.Add("CCenter")
            SC.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter


            Dim SR1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SR1 = .Styles.Add("CRight")
            SR1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter


            Dim SF2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SF2 = .Styles.Add("Yellow")
            SF2.BackColor = Color.Yellow

            Dim SF11 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SF11 = .Styles.Add("Cyan")
            SF11.BackColor = Color.Cyan

            Dim S6 As C1.Win.C1FlexGrid.CellStyle = Nothing
            S6 = .Styles.Add("White")
            S6.BackColor = Color.White
            Dim SF4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SF4 = .Styles.Add("Blue")
            SF4.BackColor = Color.MediumPurple

            Dim SF12 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SF12 = .Styles.Add("Green")
            SF12.BackColor = Color.LimeGreen

            Dim SF14 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SF14 = .Styles.Add("Rose")
            SF14.BackColor = Color.LightPink

            Dim SF9 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SF9 = .Styles.Add("Gray")
            SF9.BackColor = Color.LightGray

            Dim SF10 As C1.Win.C1FlexGrid.CellStyle = Nothing
            SF10 = .Styles.Add("Orange")
            SF10.BackColor = Color.Red

            ' Each result row is one bill, grouped by BillNo, CusCode and BillDate. Customer ID,
            ' name and cell come from correlated top 1 lookups in the customer table of the MAINDB
            ' database.
            SysSql = "select (select top 1 Oper_ShName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusID,"
            SysSql += "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,"
            SysSql += "(select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,"
            ' The net amount counts rows with RecIss 'I' as positive and every other row as
            ' negative. For example, an issue of 1000 with a receipt of 400 nets 600.
            SysSql += "min(RDate) BillDate,BillNo,max(DueDate) DueDate,CusCode,SUM(Case when RecIss='I' then Amount else -Amount end) Amount from Outstanding D "
            ' Excludes deleted rows (de 'Y') and rows taken out of follow-up (FollowUp 'N', which
            ' the Delete key sets). Keeps only rows dated on or before the chosen date that belong
            ' to customers of category CUSTOMER.
            SysSql += "where isnull(de,'')<>'Y' and isnull(FollowUp,'')<>'N' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'" & " and cuscode in(select cuscode from " & MAINDB & ".Dbo.customer where category='CUSTOMER')"
            ' Keeps only customers whose overall net balance up to the chosen date is above zero,
            ' so a customer who has settled in total drops out even if single bills look open.
            SysSql += "and cuscode in(select cuscode from Outstanding where ISNULL(de,'')<>'Y' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' group by CusCode having isnull(SUM(Case when RecIss='I' then Amount else -Amount end),0)>0)"
            ' Optional filter on the customer short name; single quotes are doubled so the typed
            ' text stays inside the SQL literal.
            If Trim(TxtCusID.Text) <> "" Then
                SysSql += "and cuscode in(select cuscode from " & MAINDB & ".Dbo.Customer where isnull(Oper_SHName,'')='" & Replace(Trim(TxtCusID.Text), "'", "''") & "')  "
            End If
            SysSql += "group by BillNo,CusCode,BillDate"
            ' Per bill, keeps only a positive net and a latest due date on or before the chosen
            ' date. A bill netting 600 and due before that date is listed; a bill netting 0 is
            ' dropped.
            SysSql += " having isnull(SUM(Case when RecIss='I' then Amount else -Amount end),0)>0 and max(DueDate)<='" & Format(DtpToDate.Value, "dd/MMM/yyy") & "' "
            SysSql += "Order by DueDate,BillDate,BillNo"
            SqlDr = SKDATA(SysSql, TranCon)
            ' Cutting the grid back to one row discards the previous results and leaves a single
            ' row for the title.
            .Rows.Count = 1

            ' Column layout: 0 serial, 1 ID, 2 name, 3 cell, 4 bill date, 5 due date, 6 amount, 7
            ' BillNo, 8 CusCode.
            .Cols.Count = 9
            .Row = .Rows.Count - 1
            ' The same text is written into all nine cells so that free merging joins them into
            ' one title that spans the row.
            .Item(.Row, 0) = "Customer Follow Up As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 1) = "Customer Follow Up As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 2) = "Customer Follow Up As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 3) = "Customer Follow Up As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 4) = "Customer Follow Up As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 5) = "Customer Follow Up As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 6) = "Customer Follow Up As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 7) = "Customer Follow Up As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 8) = "Customer Follow Up As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Dim i As Integer = 0
            For i = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, i, S)
            Next i
            .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            ' Merging must be allowed both on the grid and on the title row for the identical
            ' cells to combine.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30
            'Customer Details
            .Rows.Count += 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Cols(0).Width = 50
            .Item(.Row, 1) = "ID"
            .Cols(1).Width = 80
            .Item(.Row, 2) = "Customer Name"
            .Cols(2).Width = 250
            .Item(.Row, 3) = "Cell"
            .Cols(3).Width = 100
            .Item(.Row, 4) = "BillDate"
            .Cols(4).Width = 80
            .Item(.Row, 5) = "DueDate"
            .Cols(5).Width = 80
            .Item(.Row, 6) = "Amount"
            .Cols(6).Width = 100
            .Item(.Row, 7) = "BillNo"
            .Cols(7).Visible = False
            .Item(.Row, 8) = "CusCode"
            .Cols(8).Visible = False

            ' Two fixed rows keep the title and the header in view while scrolling; they are also
            ' what IncludeFixedCells exports.
            .Rows.Fixed = 2
            ' SR ends up as the "b" style, with a black horizontal fillet border, and is used only
            ' for the total row.
            SR = .Styles.Add("test")
            SR = .Styles.Add("b")
            SR.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
            SR.Border.Color = Color.Black
            SR.Border.Width = 1
            SR.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet

            SF2 = Nothing
            SF2 = .Styles.Add("Yellow")
            SF2.BackColor = Color.Yellow

            SF12 = Nothing
            SF12 = .Styles.Add("Green")
            SF12.BackColor = Color.LightGreen

            SF11 = Nothing
            SF11 = .Styles.Add("cyan")
            SF11.BackColor = Color.Cyan

            Dim SUnderline As C1.Win.C1FlexGrid.CellStyle = Nothing
            SUnderline = .Styles.Add("pink")
            SUnderline.BackColor = Color.Pink

            Dim CusCode1 As String = "XXXXXX"
            Dim P_ID1 As String = "XXXXXX"
            Dim Orno1 As String = "XXXXXX"
            Dim Cat1 As String = "..xxxx..df"


            Dim TotalAmount As Double = 0
            Dim TotalNetWt As Double = 0
            Dim TotalPurchaseVal As Double = 0
            Dim TotalStones As Double = 0
            Dim TotalStnWt As Double = 0
            Dim TotalStoneVal As Double = 0
            Dim TotalDiamonds As Double = 0
            Dim TotalDiaWt As Double = 0
            Dim TotalDiaVal As Double = 0
            Dim PTotalGrsWt As Double = 0
            Dim PTotalNetWt As Double = 0
            Dim PTotalLessWt As Double = 0
            Dim PTotalTax As Double = 0
            Dim PTotalAmount As Double = 0
            Dim StrStkJoin As String = ""

            ' Serial numbers restart at 1 on every rebuild.
            r = 0
            Do While SqlDr.Read
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = r + 1
                .Item(.Row, 1) = Trim(SqlDr("CusID") & "")
                .Item(.Row, 2) = Trim(SqlDr("CusName") & "")
                .Item(.Row, 3) = Trim(SqlDr("Cell") & "")
                ' Dates are written as dd/MMM/yyyy text. Msf_KeyDown later compares column 4 text
                ' directly against RDate, so this format must not change.
                .Item(.Row, 4) = Format(SqlDr("BillDate"), "dd/MMM/yyyy")
                .Item(.Row, 5) = Format(SqlDr("DueDate"), "dd/MMM/yyyy")
                ' A zero amount would be shown blank; the query's having clause already limits the
                ' amount to positive values.
                .Item(.Row, 6) = IIf(Val(SqlDr("Amount") & "") <> 0, Format(Val(SqlDr("Amount") & ""), "0.00"), "")

                .Item(.Row, 7) = Trim(SqlDr("BillNo") & "")
                .Item(.Row, 8) = Trim(SqlDr("CusCode") & "")
                ' The total adds the formatted cell text through Val, e.g. "600.00" plus "1250.50"
                ' gives 1850.5.
                TotalPurchaseVal = Val(TotalPurchaseVal) + Val(.Item(.Row, 6) & "")

                r = r + 1
            Loop
            ' A total row is added only when the total is nonzero, so an empty result shows just
            ' the title and header.
            If Val(TotalPurchaseVal) <> 0 Then
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                ' The word Total sits under the Cell column and the sum sits under Amount.
                .Item(.Row, 3) = "Total"
                .Item(.Row, 6) = IIf(Val(TotalPurchaseVal & "") <> 0, Format(Val(TotalPurchaseVal & ""), "0.00"), "")
                For i = 0 To .Cols.Count - 1
                    ' The total row gets the bold S0 style on each cell and the bordered SR style
                    ' on the row.
                    .SetCellStyle(.Row, i, S0)
                Next i
                .Rows(.Row).Style = SR
                .Rows(.Row).HeightDisplay = 30
            End If

            .Refresh()
            .Focus()
        End With
        SqlConn.Close()
    End Sub
    ''' <summary>
    ''' F3 changes the selected bill's due date, Delete takes bills out of follow-up, Ctrl+P prints
    ''' the grid and F4 exports it to Excel.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim StrDate, ReturnDateFormat As String
        Dim i As Integer
        Dim Att, PDFFileName As String
        Dim aP_APP As Object
        Dim File, StrFile As String

        If e.KeyCode = Keys.F3 Then
            With Msf
                ' These shared values carry the prompt to FrmMsgBox and bring its answer back.
                ' MsgReturn is cleared first, so an empty value after the dialog means no date was
                ' returned.
                MsgReturn = ""
                MsgMessage = "ENTER THE DUE DATE"
                MsgTitle = "S.Solsatro"
                ' Preloads the dialog's date picker with the row's current due date when that cell
                ' holds a valid date.
                If IsDate(.Item(.Row, 5) & "") Then FrmMsgBox.DtpFrDate.Value = .Item(.Row, 5)
                MsgShow = "4"
                FrmMsgBox.ShowDialog()
                If Trim(MsgReturn) = "" Then
                    MsgBox("Invalid Date")
                    Exit Sub
                Else
                    StrDate = Trim(MsgReturn)
                    ' Rejects rows without a positive CusCode or a BillNo, such as the title,
                    ' header and total rows.
                    If Val(.Item(.Row, 8) & "") <= 0 Or Trim(.Item(.Row, 7) & "") = "" Then
                        MsgBox("Invaid Data")
                        Exit Sub
                    Else
                        ' Sets the new due date and clears Transfered on all non-deleted
                        ' Outstanding rows of this bill and customer whose RDate matches the bill
                        ' date shown in column 4.
                        If SKCREATE("Update Outstanding Set Transfered='',DueDate='" & Replace(StrDate, "'", "''") & "' where BillNo='" & Replace(Trim(.Item(.Row, 7) & ""), "'", "''") & "' and CusCode=" & Val(Trim(.Item(.Row, 8) & "")) & " and RDate='" & .Item(.Row, 4) & "' and isnull(de,'')<>'Y'", TranCon) = False Then
                            MsgBox("UpDate Error")
                            Exit Sub
                        Else
                            ' Only this grid cell is changed; the list is not queried again, so
                            ' the row stays until the next view.
                            .Item(.Row, 5) = StrDate
                        End If
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.Delete Then
            With Msf
                ' The first prompt confirms the removal. The second chooses between removing only
                ' the current row (No) and removing every row from the current one to the bottom
                ' (Yes).
                If MsgBox("Are You ConFirm Remove", vbDefaultButton2 + vbYesNo, "SRR") = vbYes Then
                    If MsgBox("Are You Remove All Entrys", vbCritical + vbYesNo + vbDefaultButton2, "S.Solsatro") = vbNo Then
                        ' Setting FollowUp 'N' hides the bill from future views. The row is
                        ' removed from the grid only when the update succeeds.
                        If SKCREATE("Update Outstanding Set FollowUp='N' where BillNo='" & Replace(Trim(.Item(.Row, 7) & ""), "'", "''") & "' and CusCode=" & Val(Trim(.Item(.Row, 8) & "")) & " and RDate='" & .Item(.Row, 4) & "' and isnull(de,'')<>'Y'", TranCon) Then
                            Msf.Rows.Remove(Msf.Row)
                            MsgBox("UpDate Success")
                        End If
                    Else
                        ' Processes the current row and every row below it; rows above are left
                        ' untouched. A failed row is reported by its grid index, and the loop
                        ' continues.
                        For i = .Row To .Rows.Count - 1
                            If SKCREATE("Update Outstanding Set FollowUp='N' where BillNo='" & Replace(Trim(.Item(i, 7) & ""), "'", "''") & "' and CusCode=" & Val(Trim(.Item(i, 8) & "")) & " and RDate='" & .Item(i, 4) & "' and isnull(de,'')<>'Y'", TranCon) Then
                            Else
                                MsgBox("error At Line " & i)
                            End If
                        Next
                        ' After the bulk update the grid is rebuilt from the database rather than
                        ' edited row by row.
                        CmdView_Click(CmdView, SKClick)
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Att = ""
            PDFFileName = ""
            ' PDFFileName is empty here, so the printed header reads CUSTOMERFOLLOWUP [] followed
            ' by the date.
            Att = "CUSTOMERFOLLOWUP [" & PDFFileName & "]  As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' Prints with page setup, preview and print dialogs and fits the grid to the page
            ' width. The grid fills in the page number and page count placeholders in the footer.
            Msf.PrintGrid("CUSTOMERFOLLOWUP", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Att, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim s As New SaveFileDialog
            Dim FileSpec As String = ""
            ' Only the .xls extension is offered, matching the format written by SaveExcel.
            s.Filter = "(*.xls)|*.xls"
            If s.ShowDialog = Windows.Forms.DialogResult.OK Then
                FileSpec = s.FileName
            End If
            s.Dispose()
            ' An empty FileSpec means the save dialog was cancelled.
            If Trim(FileSpec) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Fixed cells are included so the exported sheet keeps the title and header rows.
            Msf.SaveExcel(FileSpec, "CUSTOMERFOLLOWUP", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' StartExcel returns Nothing when Excel can't be started; otherwise the late-bound
            ' Excel object opens the saved file and becomes visible.
            aP_APP = StartExcel()
            If aP_APP Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                aP_APP.Workbooks.Open(FileSpec)
                aP_APP.Visible = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Opens the customer detail form for the customer of the double-clicked row, covering the
    ''' period from the bill date to today.
    ''' </summary>
    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        With Msf
            ' Rows with an empty ID cell, such as the total row, do nothing.
            If Trim(.Item(.Row, 1) & "") = "" Then
            Else
                ' Clicking the menu item opens FrmCustomerDetail before its controls are filled.
                MainForm.MnuCustomerDetail.PerformClick()
                ' The detail range starts at the bill date taken from column 4.
                FrmCustomerDetail.DtpFrDate.Value = Trim(.Item(.Row, 4) & "")
                FrmCustomerDetail.DtpToDate.Value = Now.ToString("dd/MMM/yyyy")
                FrmCustomerDetail.TxtCusID.Text = Trim(.Item(.Row, 1) & "")
                ' Calling the detail form's TxtCusID_KeyDown with E1 runs its customer lookup
                ' directly.
                FrmCustomerDetail.TxtCusID_KeyDown(FrmCustomerDetail.TxtCusID, E1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' On Enter, looks up a non-deleted CUSTOMER by short name and fills the cell box, the address
    ''' list and the hidden customer code. It then rebuilds the grid, which CmdView_Click filters by
    ''' this same TxtCusID text.
    ''' </summary>
    Public Sub TxtCusID_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCusID.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim DR As SqlClient.SqlDataReader
            ' This lookup reads the customer table through MainCon without the MAINDB prefix. If
            ' several records match, only the first row read is used.
            DR = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(de,'')<>'Y' and category='CUSTOMER'", MainCon)
            If DR.Read Then
                TxtCell.Text = Trim(DR("Cell") & "")
                With LstAddress
                    .Items.Clear()
                    Dim StrAddress As String = ""
                    StrAddress = Trim(DR("CusName") & "")
                    ' Each non-empty field becomes its own line in LstAddress, so blank fields
                    ' leave no gaps.
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Sof") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    ' The door number is joined to Add1, e.g. "12" and "Main Road" give "12, Main
                    ' Road"; without a door number, Add1 appears alone.
                    StrAddress = Trim(DR("DoorNo") & "")
                    If Trim(StrAddress) <> "" Then StrAddress = StrAddress & ", "
                    StrAddress = StrAddress & Trim(DR("Add1") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Add2") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Add3") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Area") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    ' City and pincode share one line; when both are empty the single space is
                    ' trimmed away and no line is added.
                    StrAddress = Trim(DR("City") & "") & " " & Trim(DR("Pincode") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Phone") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Cell") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Email") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("TinNo") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("PanNo") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("GstNos") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)

                End With
                ' Val keeps only the numeric customer code in TxtCusCode.
                TxtCusCode.Text = Val(DR("CusCode") & "")
                CmdView_Click(CmdView, SKClick)


            Else
                ' An unknown ID leaves the grid and the address list as they were.
                MsgBox("Invalid CustomerID")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like TxtCusID_KeyDown but searches by cell number. It copies the found short name into
    ''' TxtCusID, so the rebuilt grid shows only that customer.
    ''' </summary>
    Private Sub TxtCell_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtCell.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim DR As SqlClient.SqlDataReader
            ' When several customers share the number, the first row read is used.
            DR = SKDATA("Select * from customer where Cell='" & Replace(Trim(TxtCell.Text), "'", "''") & "' and isnull(de,'')<>'Y' and Category='CUSTOMER'", MainCon)
            If DR.Read Then
                TxtCusID.Text = Trim(DR("oper_ShName") & "")
                With LstAddress
                    .Items.Clear()
                    Dim StrAddress As String = ""
                    StrAddress = Trim(DR("CusName") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Sof") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("DoorNo") & "")
                    If Trim(StrAddress) <> "" Then StrAddress = StrAddress & ", "
                    StrAddress = StrAddress & Trim(DR("Add1") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Add2") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Add3") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Area") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("City") & "") & " " & Trim(DR("Pincode") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Phone") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Cell") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("Email") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("TinNo") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("PanNo") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)
                    StrAddress = Trim(DR("GstNos") & "")
                    If Trim(StrAddress) <> "" Then .Items.Add(StrAddress)

                End With
                TxtCusCode.Text = Val(DR("CusCode") & "")
                CmdView_Click(CmdView, SKClick)


            Else
                ' The message says CustomerID even though the search here is by cell number.
                MsgBox("Invalid CustomerID")
            End If
        End If
    End Sub

    Private Sub Msf_Click(sender As Object, e As System.EventArgs) Handles Msf.Click

    End Sub
End Class
