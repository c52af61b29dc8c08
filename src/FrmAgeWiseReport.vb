''' <summary>
''' Lists customers whose age in years falls in a range typed into two boxes, shows them in a grid,
''' and lets the user print or export it. CmdView builds a query over the customer detail and
''' customer tables in the main database, runs it on the report connection, binds the result to
''' MsfReport and numbers the rows. In the grid, Ctrl+P prints with preview, page setup and print
''' dialogs, and F4 saves an .xls file and opens it in Excel. Enter moves focus from From Age to To
''' Age and then to the View button. The form is an MDI child of MainForm; on activation it
''' minimizes other open forms, and on closing it restores MainForm's picture.
''' </summary>
Public Class FrmAgeWiseReport
    ''' <summary>
    ''' Activated fires each time the form regains focus, so the size and normal state are reapplied
    ''' every time, and then the other forms are minimized.
    ''' </summary>
    Private Sub FrmAgeWiseReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' The MDI parent is set before the form is shown, and MainForm is shown so the child has a
    ''' visible container.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub VisibleSep()
        ' Every open form is minimized except one whose trimmed Tag is "mainform" and this form
        ' itself.
        For Each FRM As Form In Application.OpenForms
            If Not Trim(FRM.Tag) = "mainform" And Not Trim(FRM.Name) = Me.Name Then
                FRM.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub FrmAgeWiseReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub FrmAgeWiseReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' A user code that is zero or not numeric stops the report before any query runs.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
            MsgBox("Invalid Login Kindly Re_Login")
        Else
            Dim Str As String = ""
            Dim Str1 As String = ""

            ' Age uses datediff in years, which counts year boundaries crossed rather than
            ' birthdays, so someone born in December counts a year older from January. Sno is a
            ' constant 1 that is replaced below. Because of isnull, customers with no matching
            ' Customer row still pass the b.de test.
            Str = "select 1 Sno,A.PersonName CusName,B.Cell,B.Phone,isnull(B.DoorNo,'') DoorNo," & _
                 "isnull(B.Add1,'') + isnull(B.Add2,'') + isnull(B.Add3,'') Address,B.Area,B.City," & _
                 "datediff(YEAR,A.DateOfBirth,GETDATE()) Age,convert(varchar,A.DateOfBirth,103) DateOfBirth from " & _
                 "" & conset.MAINDB & ".Dbo.CustomerDetails A left outer join " & _
                 "" & conset.MAINDB & ".Dbo.Customer B on A.CusCode=B.CusCode where isnull(a.de,'')<>'Y' and isnull(b.de,'')<>'Y' "

            ' The filter applies only when either bound is nonzero, so blank or zero in both boxes
            ' lists every customer. With only From Age set, say 30, every customer aged 30 or
            ' more is listed.
            If Val(TxtFrAge.Text) <> 0 Or Val(TxtToAge.Text) <> 0 Then
                ' A To Age of zero means no upper bound. Between is inclusive, so From 20 To 30
                ' keeps ages 20 and 30.
                If Val(TxtToAge.Text) = 0 Then
                    Str = Str & " and datediff(Year,A.DateOfBirth,GETDATE()) >= " & Val(TxtFrAge.Text)
                Else
                    Str = Str & " and datediff(Year,A.DateOfBirth,GETDATE()) between " & Val(TxtFrAge.Text) & " and " & Val(TxtToAge.Text)
                End If
            End If
            Str = Str & " order by Age,B.City,B.Area,CusName"
            Dim Con As New SqlClient.SqlConnection
            Con.ConnectionString = conset.RepTranStr
            Con.Open()
            Dim Da As New SqlClient.SqlDataAdapter(Str, Con)
            Dim ds As New DataSet
            ' The Finally block disposes the connection even when Fill throws. The table name
            ' carries Node_ID, and the same name is used to read it back.
            Try
                Da.Fill(ds, "SKCustAge" & conset.Node_ID)
            Finally
                Con.Dispose()
            End Try
            With MsfReport
                ' The old binding is cleared before the new table is bound.
                .DataSource = Nothing
                .DataSource = ds.Tables("SKCustAge" & conset.Node_ID)
                ' Row 0 is the header row, so numbering starts at row 1. Column 0 (Sno) becomes 1,
                ' 2, 3 and so on.
                For I As Integer = 1 To .Rows.Count - 1
                    .Item(I, 0) = I
                Next
                .Focus()
            End With
        End If
    End Sub
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim STRPRINT As String = ""
            Dim STRPRINT1 As String = ""
            ' Both bounds pass through Val, so a blank To box prints as "To 0".
            STRPRINT1 = "Age From " & Val(TxtFrAge.Text) & " To " & Val(TxtToAge.Text)

            STRPRINT = "AGE WISE REPORT " & STRPRINT1 & ""
            Dim pdoc As Printing.PrintDocument = MsfReport.PrintParameters.PrintDocument
            With pdoc.DefaultPageSettings
                .Landscape = False
                .Margins.Left = 50
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 10
            End With
            ' The footer is tab-aligned, and PrintGrid fills {0} and {1} with the page number and
            ' page count.
            MsfReport.PrintGrid("AGEWISEREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, STRPRINT, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim objSavefile As New SaveFileDialog
            Dim StrFileName As String = ""
            objSavefile.Filter = "(*.xls)|*.xls"
            If objSavefile.ShowDialog() = DialogResult.OK Then
                StrFileName = objSavefile.FileName
            End If
            objSavefile.Dispose()
            ' A cancelled dialog leaves the name empty, so nothing is saved.
            If Trim(StrFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells exports the header row too.
            MsfReport.SaveExcel(StrFileName, "AGEWISEREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim objExcel As Object = StartExcel()
            ' If this is Nothing, Excel is not installed on the machine.
            If objExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine." + " This operation requires MS Excel to be installed " + "on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' objExcel is late bound, so these calls are resolved at run time.
            objExcel.Workbooks.Open(StrFileName)
            objExcel.Visible = True
        End If
    End Sub

    Private Sub TxtFrAge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAge.Enter
        BackColorSk(sender, 1)
        ' The whole text is selected so that typing replaces the old value.
        TxtFrAge.SelectionStart = 0
        TxtFrAge.SelectionLength = Len(TxtFrAge.Text)
    End Sub
    Private Sub TxtFrAge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAge.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' If From is 40 and To is 30, To becomes 40. A blank To, read as 0, is also raised to
            ' match From.
            If Val(TxtToAge.Text) < Val(TxtFrAge.Text) Then TxtToAge.Text = TxtFrAge.Text
            TxtToAge.Focus()
        End If
    End Sub
    Private Sub TxtFrAge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAge.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtFrAge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrAge.TextChanged
    End Sub
    ''' <summary>
    ''' Str is late bound, so any control with a BackColor works. A pattern of 1 highlights the
    ''' control, and any other value resets it to white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub TxtToAge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAge.Enter
        BackColorSk(sender, 1)
        TxtToAge.SelectionStart = 0
        TxtToAge.SelectionLength = Len(TxtToAge.Text)
    End Sub

    Private Sub TxtToAge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToAge.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' When From is greater than To, focus stays in the box until the range is corrected.
            If Val(TxtFrAge.Text) > Val(TxtToAge.Text) Then
                MsgBox("From Age Greater than To Age", MsgBoxStyle.Information, "S.Solsatro")
                Exit Sub
            End If
            CmdView.Focus()
        End If
    End Sub

    Private Sub TxtToAge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToAge.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
