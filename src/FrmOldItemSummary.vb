' Shows a weight summary of old items for a chosen date range: the balance before the from date,
' receipts and issues within the range, and the running balance up to the to date. Loading fills
' the item list. The View button builds a scratch table named after the node from two sources:
' melting transactions, and smith issues billed as old. It then totals that table per item, binds
' the result to the grid and numbers the rows. Ctrl+P on the grid prints it and F4 exports it to
' Excel. Activation minimizes the other open forms, and closing restores the main form's picture
' and view.
Imports System.IO
Public Class FrmOldItemSummary
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim Saved As Boolean
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim r As Int32 = 0
    Dim PrintName As String
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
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
    Dim CAmt, CWt, CTotAmt, CTotWt As Double
    Dim DAmt, DWt, DTotAmt, DTotWt As Double
    Dim SavingsAllow, LoanAllow, DepositAllow, FinanceAllow As Boolean

    ''' <summary>
    ''' Runs each time the form gains focus, so the size and normal window state are forced back
    ''' every time, not only on the first show.
    ''' </summary>
    Private Sub FrmOldItemSummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub FrmOldItemSummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    ''' <summary>
    ''' Runs before the form closes so the main form can show its picture and refresh its view
    ''' again.
    ''' </summary>
    Private Sub FrmOldItemSummary_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub FrmOldItemSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        ' For the listed company codes the opening checkbox starts unchecked; for every other code
        ' the designer's setting stays.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            ChkOpening.Checked = False
        End If
        ' Any item whose Active value is null or anything other than 'N' counts as active. If the
        ' query returns no rows, the combo text is left as it is.
        CboOldItem = FillComboBoxNormal(CboOldItem, "Select Distinct oldName Name from OldItem where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        If CboOldItem.Items.Count > 0 Then
            CboOldItem.Text = CboOldItem.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' Makes this form an MDI child of MainForm and shows MainForm, so the child opens inside it.
    ''' </summary>
    Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub VisibleSep()
        ' Minimizes every open form except the one tagged "mainform" and this form itself. Trim
        ' turns a missing Tag into an empty string, so untagged forms are minimized as well.
        For Each ff As Form In Windows.Forms.Application.OpenForms
            If Trim(ff.Tag) <> "mainform" And Trim(ff.Name) <> Me.Name Then ff.WindowState = FormWindowState.Minimized
        Next
    End Sub
    Private Sub CboOldItem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOldItem.KeyDown
        If e.KeyCode = Keys.Return Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the item list, so items added elsewhere appear without reopening the
            ' form.
            CboOldItem = FillComboBoxNormal(CboOldItem, "Select Distinct oldName Name from OldItem where isnull(Active,'')<>'N' Order by Name", MainCon, "")
            If CboOldItem.Items.Count > 0 Then
                CboOldItem.Text = CboOldItem.Items(0)
            End If
        End If
    End Sub
    Private Sub MsfReport_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' e.Modifiers must equal Control alone, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Date1, Date2 As String
            Date1 = ""
            Date2 = ""
            Date1 = "OLD ITEM FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            With MsfReport.PrintParameters.PrintDocument
                With .DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
            End With
            ' The footer's {0} and {1} are replaced by the page number and the page count. The
            ' dialog flags let the user adjust the setup and preview before printing.
            MsfReport.PrintGrid("OLDITEM", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog, Date1, "" + vbTab + vbTab + "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            Dim FilDia As New SaveFileDialog
            Dim XCELAPP As Object
            Dim XcelFile As String

            XcelFile = ""
            FilDia.Filter = "(*.xls)|*.xls"

            ' If the dialog is cancelled, XcelFile stays empty and the check below stops the
            ' export.
            If FilDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                XcelFile = FilDia.FileName

            End If
            FilDia.Dispose()

            If Trim(XcelFile) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the header row as well. The file is saved before Excel is
            ' looked for, so it stays on disk even when Excel cannot be started.
            MsfReport.SaveExcel(XcelFile, "OLDITEM", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            XCELAPP = StartExcel()
            If XCELAPP Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If

            XCELAPP.Workbooks.Open(XcelFile)
            XCELAPP.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus from the from date to the to date, then to the item list, then to View.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Return Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Return Then
            CboOldItem.Focus()
        End If
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        With MsfReport
            Dim mCon2 As New SqlClient.SqlConnection

            ' Results are read over this separate connection, while BackCon is used to clear and
            ' create the scratch table.
            mCon2.ConnectionString = BackStr
            mCon2.Open()

            Dim strSql As String
            Dim mDa As SqlClient.SqlDataAdapter
            Dim mDs As DataSet
            Dim mrow As Integer
            Dim sno As Integer

            strSql = ""
            ' SELECT INTO needs the target name to be free, so the per-node table is cleared
            ' first. Tying the name to Node_ID keeps workstations from sharing it.
            SKCLEAR("SKOldSum" & Trim(Node_ID), BackCon)
            ' Receipts (R) count as positive weight and issues as negative. For example, R 10
            ' before the range, then I 3 and R 5 inside it, gives Opening 10, Receipt 5, Issue 3
            ' and Balance 12. A SUM over a CASE with no matching rows gives NULL, not zero.
            strSql = "select Null Sno,(select top 1 OldName from " & MAINDB & ".Dbo.OldItem where OldCode=D.Procode) ItemType,sum(case when RDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Weight Else -Weight end) end) Opening,sum(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) Receipt,sum(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) Issue,sum(case when RecIss='R' then Weight else -Weight end) Balance,Procode into SKOldSum" & Trim(Node_ID) & " from " & TRANDB & ".Dbo.meltingtrans D where isnull(de,'')<>'Y' "
            strSql = strSql & " and RDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            strSql = strSql & " group by Procode "

            ' The INTO in the first SELECT creates the table from the whole UNION ALL. This branch
            ' takes only old-bill smith issues, so it adds to Issue and lowers Balance, and its
            ' Receipt is always NULL.
            strSql = strSql & " union all select Null Sno,(select top 1 OldName from " & MAINDB & ".Dbo.OldItem where OldCode=D.Procode) ItemType,sum(case when RDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (case when RecIss='R' then Weight Else -Weight end) end) Opening,sum(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Weight end) Receipt,sum(case when RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Weight end) Issue,sum(case when RecIss='R' then Weight else -Weight end) Balance,Procode from " & TRANDB & ".Dbo.DPurchase D where isnull(de,'')<>'Y' and RecIss='I' and Flag='D' and EntryPoint='SMITH ISSUE'  and isnull(BillType,'')='OLD' "
            strSql = strSql & " and RDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            strSql = strSql & " group by Procode "


            ' If the create fails, the connection is closed and the grid keeps its previous
            ' contents.
            If SKCREATE(strSql, BackCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Developer")
                mCon2.Close()
                Exit Sub
            End If
            ' The same Procode can come from both branches, so the rows are summed again per code
            ' and name and then sorted by name.
            strSql = "select Null Sno,ItemType,sum(Opening) Opening,sum(Receipt) Receipt,Sum(Issue) Issue,Sum(Balance) Balance,Procode from SKOldSum" & Trim(Node_ID) & " group by Procode,ItemType order by ItemType"

            mDa = New SqlClient.SqlDataAdapter(strSql, mCon2)
            mDs = New DataSet
            mDa.Fill(mDs, "SKOldItemSummary" & Node_ID)
            mCon2.Close()
            ' Clearing the data source before rebinding makes the grid rebuild its columns from
            ' the new table.
            .DataSource = Nothing

            .DataSource = mDs.Tables("SKOldItemSummary" & Node_ID)
            ' Column 0 is the serial number, column 1 is the item name, columns 2 to 5 are the
            ' weights, and column 6 (Procode) is hidden.
            .Cols(0).Width = 50
            .Cols(1).Width = 250
            .Cols(2).Width = 100
            .Cols(3).Width = 100
            .Cols(4).Width = 100
            .Cols(5).Width = 100
            .Cols(6).Visible = False
            .Refresh()
            .Focus()

            sno = 0
            ' Row 0 is the fixed header, so numbering starts at 1 and each data row gets its row
            ' index as its serial number.
            For mrow = 1 To .Rows.Count - 1
                .Item(mrow, 0) = mrow
            Next
        End With
    End Sub
End Class
