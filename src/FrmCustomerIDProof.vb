' Builds a customer ID-proof report and shows it in the MsfReport grid. CmdView_Click turns the
' checked branches, the chosen party, the savings and join-date options and the
' with/without-ID-proof radio choice into a SELECT ... INTO query. That query fills a per-node
' table in the report database, and the table is then read back, ordered by name, into the grid.
' On the grid, Ctrl+P prints with a header built from the checked branch names and the date range,
' and F4 saves an .xls file and opens it in Excel. Load and Activated size the form to the main
' form, enter/leave handlers highlight the focused control, Enter keys move focus along a fixed
' chain, and a timer ends the application when the main form's from-date passes its to-date.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class FrmCustomerIDProof
    Dim r As Integer = 0
    Dim RowSet As Integer
    ''' <summary>
    ''' DataFind and EntMode are set only by the Escape branch of the grid's KeyDown handler.
    ''' </summary>
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean

    ''' <summary>
    ''' Runs every time the form regains focus, so the form is re-fitted to the main form (20 pixels
    ''' narrower, 85 shorter, anchored top-left) and the other forms are minimized again through
    ''' VisibleSep.
    ''' </summary>
    Private Sub FrmCustomerIDProof_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        WindowState = FormWindowState.Normal
        Me.Left = 0
        Me.Top = 0
        VisibleSep()
    End Sub

    ''' <summary>
    ''' Minimizes every open form except the one tagged "mainform" and this form, matched by Name.
    ''' </summary>
    Private Sub VisibleSep()
        For Each f As Form In Application.OpenForms
            If Trim(f.Tag) <> "mainform" And Trim(f.Name) <> Me.Name Then
                f.WindowState = FormWindowState.Minimized
            End If
        Next

    End Sub
    Private Sub FrmCustomerIDProof_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Load sizes the form, paints the two buttons, fills the branch list through emp, loads the ID
    ''' type list with a blank first entry and Text set to "" so nothing is preselected, then starts
    ''' the date-check timer.
    ''' </summary>
    Private Sub FrmCustomerIDProof_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.Left = 0
        Me.Top = 0
        ButtonColors()
        FrameHUID.Refresh()
        emp()
        With CboIDProof
            .Items.Clear()
            .Items.Add("")
            .Items.Add("VOTER ID")
            .Items.Add("RATION CARD")
            .Items.Add("AADHAR CARD")
            .Items.Add("PAN CARD")
            .Items.Add("DRIVING LICENSE")
            .Items.Add("PASSPORT")
            .Items.Add("GST NO")
            .Text = ""
        End With
        StrToolTip.SetToolTip(MsfReport, "F4 --> Excel Posting")
        SkTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' If the DEFAULTBRANCHCODE parameter evaluates to 0, all active branches are listed by name;
    ''' otherwise only that branch. For example a parameter of "3" builds "branchcode in(3)", which
    ''' returns one row, and that single row is pre-checked so CmdView_Click gets a branch filter
    ''' without any user action.
    ''' </summary>
    Private Sub emp()
        CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        If CboBranch.Items.Count = 1 Then CboBranch.Items(0).Checked = True
    End Sub
    ''' <summary>
    ''' Paints a vertical white-to-blue gradient into a bitmap the size of the button and uses it as
    ''' the background image. Pattern 1 ends in RGB(0,0,255) with white text; any other value ends
    ''' in RGB(0,155,255) with blue text. The starting colours are overwritten in both branches.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Integer)
        Dim BkBrush As System.Drawing.Drawing2D.LinearGradientBrush
        Dim BmpStr As System.Drawing.Bitmap = New Bitmap(Str.Width, Str.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim g = Graphics.FromImage(BmpStr)
        Dim JackStraw1 As Color = Color.FromArgb(0, 155, 255)
        Dim JackStraw2 As Color = Color.FromArgb(0, 155, 255)
        If Pattern = 1 Then
            JackStraw1 = Color.FromArgb(255, 255, 255)
            JackStraw2 = Color.FromArgb(0, 0, 255)
            Str.ForeColor = Color.White
        Else
            JackStraw1 = Color.FromArgb(255, 255, 255)
            JackStraw2 = Color.FromArgb(0, 155, 255)
            Str.ForeColor = Color.Blue
        End If
        BkBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Str.DisplayRectangle, JackStraw1, JackStraw2, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        g.FillRectangle(BkBrush, Str.DisplayRectangle)
        Str.BackgroundImage = BmpStr
        Str.Image = Nothing
    End Sub
    Private Sub ButtonColors()
        Call DrawcolorButton(CmdView, 0)
        Call DrawcolorButton(CmdExit, 0)
    End Sub
    ''' <summary>
    ''' The form is made an MDI child of MainForm, and MainForm is shown so the child has a visible
    ''' host.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdView_Click(sender As Object, e As EventArgs) Handles CmdView.Click
        ' Val returns 0 for a blank or non-numeric user code label, so either case stops the
        ' report.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then MsgBox("Invalid Login Kindly Re_Login") : Exit Sub
        Dim BranchStr As String
        Dim BranchStr1 As String
        Dim TitleStr As String
        Dim WhereStr As String
        Dim i As Integer
        BranchStr = ""
        BranchStr1 = ""
        ' Each checked item's text carries the branch code after a backquote. For "MAIN `12",
        ' InStr gives 6, Mid from 7 gives "12", and Val appends "12,". Without a backquote InStr
        ' is 0, so Val is applied to the whole text.
        With CboBranch
            For i = 0 To .Items.Count - 1
                If .Items(i).Checked = True Then
                    BranchStr = BranchStr & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1))) & ","
                End If
            Next
        End With
        ' With no checked branch BranchStr stays empty and no branch filter is added. Otherwise
        ' the trailing comma is dropped and two filters are built. For example "12,15," becomes "
        ' and isnull(branch,0) in(12,15) " for the savings subquery and " and isnull(D.branch,0)
        ' in(12,15) " for the customer rows.
        If Trim(BranchStr) = "" Then
        Else
            If Trim(BranchStr) = "0" Then
            Else
                If Mid(Trim(BranchStr), Len(Trim(BranchStr)), 1) = "," Then
                    BranchStr = Mid(RTrim(BranchStr), 1, Len(RTrim(BranchStr)) - 1)
                    BranchStr1 = " and isnull(branch,0) in(" & BranchStr & ") "
                    BranchStr = " and isnull(D.branch,0) in(" & BranchStr & ") "
                Else
                End If
            End If
        End If

        WhereStr = ""

        TitleStr = "CUSTOMER ID PROOF REPORT"
        ' A specific party restricts D.TCusCode to the code after the backquote in CmbParty's
        ' text; "ALL" or blank adds no filter.
        If (Trim(CmbParty.Text) <> "ALL") And (Trim(CmbParty.Text) <> "") Then
            WhereStr = WhereStr & " and D.TCusCode = " & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & " "
        End If

        ' With savings checked the column is S.SavNo from the joined savings table. Otherwise the
        ' select list just names SavNo unqualified.
        Dim Str As String = "select D.CusCode," & IIf(ChkSavings.Checked = True, "S.SavNo", " ") & " SavNo,CusName Name,Cell,AadharNo,VotersID,RationCardNo,DrivLicenseNo,PassPortNo,PanNo,GstNos, "
        ' Each non-blank address part is followed by ", " (city by a space), and the pin code is
        ' prefixed with "-". DoorNo "5", Add1 "Main Rd", City "Town" and PinCode "600001" give "5,
        ' Main Rd, Town -600001".
        Str = Str & " (Case when isnull(DoorNo,'')<>'' then isnull(DoorNo,'') +', ' else '' end) + "
        Str = Str & " (Case when isnull(Add1,'')<>'' then isnull(Add1,'') + ', ' else '' end) + "
        Str = Str & " (Case when isnull(Add2,'')<>'' then isnull(Add2,'') +', ' else '' end) + "
        Str = Str & " (Case when isnull(Add3,'')<>'' then isnull(Add3,'') +', ' else '' end) + "
        Str = Str & " (Case when isnull(Area,'')<>'' then isnull(Area,'') +', ' else '' end) + "
        Str = Str & " (Case when isnull(city,'')<>'' then isnull(City,'') +' ' else '' end) + "
        Str = Str & " (Case when isnull(PinCode,'')<>'' then '-' + isnull(PinCode,'') else '' end) Address "
        ' The target table name ends with Node_ID, so each node writes its own table. SQL Server's
        ' SELECT INTO creates the table and fails if it already exists; SKCLEAR is given the same
        ' table name just before SKCREATE runs the query.
        Str = Str & " into " & RepTranDB & ".Dbo.SKCusIDProof" & Trim(Node_ID)
        Str = Str & " from Customer D "
        ' The left join yields one row per open, non-deleted savings account, so a customer with
        ' two such accounts appears twice.
        If ChkSavings.Checked = True Then
            Str = Str & " left outer join " & TRANDB & ".Dbo.SavMaster S on S.CusCode=D.CusCode and isnull(S.de,'')<>'Y' and isnull(S.Closed,'')<>'Y' "
        End If
        Str = Str & " where isnull(d.de,'')<>'Y' "
        ' "With proof" needs an AadharNo longer than one character or any other ID field
        ' non-blank; "without proof" is the exact negation. If neither radio is checked, no ID
        ' condition is added.
        If RadioIDProof.Checked = True Then
            Str = Str & " and (len(isnull(AadharNo,''))>1 or isnull(VotersID,'')<>'' or isnull(RationCardNo,'')<>'' or isnull(DrivLicenseNo,'')<>'' or isnull(PassPortNo,'')<>'' or isnull(PanNo,'')<>'' or isnull(GstNos,'')<>'') "
        ElseIf RadioWOIDProof.Checked = True Then
            Str = Str & " and len(isnull(AadharNo,''))<=1 and isnull(VotersID,'')='' and isnull(RationCardNo,'')='' and isnull(DrivLicenseNo,'')='' and isnull(PassPortNo,'')='' and isnull(PanNo,'')='' and isnull(GstNos,'')='' "
        End If
        If ChkSavings.Checked = True Then
            ' Restricts customers to those holding an open, non-deleted savings account,
            ' optionally opened within the date range and in the checked branches.
            Str = Str & " and D.CusCode in(Select Distinct CusCode from " & TRANDB & ".Dbo.SavMaster where isnull(de,'')<>'Y' and isnull(Closed,'')<>'Y' "
            If ChkJoinDate.Checked = True Then
                ' Dates go into the SQL as text literals in dd/MMM/yyyy form.
                Str = Str & " and JDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            End If
            Str = Str & BranchStr1
            Str = Str & ") "
        End If
        Str = Str & WhereStr
        Str = Str & BranchStr
        SKCLEAR("SKCusIDProof" & Trim(Node_ID), RepTranCon)
        ' A False result from SKCREATE stops before the grid is reloaded, so the grid keeps its
        ' previous contents.
        If SKCREATE(Str, MainCon) = False Then MsgBox("Report Generate Problem Kindly Retry") : Exit Sub
        With MsfReport
            Dim Font1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Font1 = .Styles.Add("WordWrap")
            Font1.Font = Label2.Font
            Font1.WordWrap = True
            Dim Font2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Font2 = .Styles.Add("Yellow")
            Font2.BackColor = Color.Cornsilk
            Dim Font3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Font3 = .Styles.Add("Cyan")
            Font3.BackColor = Color.LightCyan
            Dim Font4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Font4 = .Styles.Add("White")
            Font4.BackColor = Color.White
            Dim Font5 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Font5 = .Styles.Add("Blue")
            Font5.BackColor = Color.MediumPurple
            Dim Font6 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Font6 = .Styles.Add("Green")
            Font6.BackColor = Color.Cyan
            Dim Font7 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Font7 = .Styles.Add("Rose")
            Font7.BackColor = Color.MistyRose
            Dim Font8 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Font8 = .Styles.Add("Gray")
            Font8.BackColor = Color.FromArgb(243, 243, 243)
            Dim Font9 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Font9 = .Styles.Add("Orange")
            Font9.BackColor = Color.Orange

            ' A separate connection built from RepTranStr reads back the table just created. It is
            ' disposed right after Fill because the grid binds to the disconnected DataSet.
            Dim RepTranCon As New SqlConnection
            RepTranCon.ConnectionString = RepTranStr
            RepTranCon.Open()

            Str = "select CusCode,Name Name,SavNo,Cell,AadharNo,VotersID,RationCardNo,DrivLicenseNo,PassPortNo,PanNo,GstNos,Address "
            Str = Str & " from SKCusIDProof" & Trim(Node_ID) & " D "
            Str = Str & " Order by Name "

            Dim SqlDa As New SqlDataAdapter(Str, RepTranCon)
            Dim DsIC As New DataSet
            SqlDa.Fill(DsIC, "SKCusIDProofView" & Node_ID)
            RepTranCon.Dispose()
            ' Clearing DataSource first makes the grid rebind from scratch, picking up the new
            ' table's columns before AutoSizeCols measures them.
            .DataSource = Nothing
            .DataSource = DsIC.Tables("SKCusIDProofView" & Node_ID)
            .AutoSizeCols()
        End With
    End Sub

    ''' <summary>
    ''' Late-bound, so it works on any control exposing backcolor: Aqua marks the focused control
    ''' (Pattern 1), White restores it.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Compares the main form's two date pickers on each tick. When the from-date is later, the
    ''' timer stops, a message shows, and End terminates the whole application.
    ''' </summary>
    Private Sub SkTimer_Tick(sender As Object, e As EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub

    Private Sub MsfReport_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfReport.KeyDown
        ' The branch names come from the text before the backquote: "MAIN `12" gives InStr 6, so
        ' Mid(1,5) gives "MAIN". Checked MAIN and CITY produce the header "CUSTOMER ID PROOF
        ' REPORT [ Branch : MAIN,CITY] Date ...", and no checked branch gives "[ALL BRANCH]".
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim GHeight As String = ""
            Dim BranchStr As String = ""
            With CboBranch
                For K As Integer = 0 To .Items.Count - 1
                    If .Items(K).Checked = True Then BranchStr = BranchStr & Trim(Mid(.Items(K).Text, 1, (InStr(Trim(.Items(K).Text), "`") - 1))) & ","
                Next K
            End With
            If Trim(BranchStr) = "" Then
            Else
                If Trim(BranchStr) = "0" Then
                Else
                    If Mid(Trim(BranchStr), Len(Trim(BranchStr)), 1) = "," Then
                        BranchStr = Mid(RTrim(BranchStr), 1, Len(RTrim(BranchStr)) - 1)
                        BranchStr = " Branch : " & BranchStr
                    Else
                    End If
                End If
            End If
            If Trim(BranchStr) = "" Then BranchStr = "ALL BRANCH"
            GHeight = "CUSTOMER ID PROOF REPORT" & "" & " [" & BranchStr & "]" & " Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            MsfReport.PrintGrid("CUSTOMERIDPROOFREREPORT", CType(29, C1.Win.C1FlexGrid.PrintGridFlags), GHeight, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SaveFile As New SaveFileDialog()
            ' Default file name 
            Dim StrFile As String = ""
            ' Set filter options and filter index. 
            SaveFile.Filter = "(*.xls)|*.xls"
            ' Call the ShowDialog method to show the dialog box. 
            If SaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
                StrFile = SaveFile.FileName
            End If
            SaveFile.Dispose()
            If Trim(StrFile) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            MsfReport.SaveExcel(StrFile, "CUSTOMERIDPROOFREREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim oExcel As Object
            ' A Nothing result from StartExcel is treated as Excel not being installed; otherwise
            ' the saved file is opened through late binding and Excel is made visible.
            oExcel = StartExcel()
            'Test for no value
            If oExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This " & _
                  "operation requires MS Excel to be installed on this machine.", _
                  MsgBoxStyle.Critical)
                Exit Sub
            End If
            'Open the selected workbook
            oExcel.Workbooks.Open(StrFile)
            'Make it visible to the user.
            oExcel.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            DataFind = False
            EntMode = 1
        End If
    End Sub

    Private Sub MsfReport_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MsfReport.KeyPress
        ' Marking every key press handled keeps typed characters from reaching the grid's cells.
        e.Handled = True
    End Sub

    Private Sub CboBranch_Enter(sender As Object, e As EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(sender As Object, e As KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter moves focus from the branch list to the party box. F1 reloads the list with the
        ' default branch first (Rno 1) followed by every other active branch (Rno 2), whereas emp
        ' lists only the default.
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_Leave(sender As Object, e As EventArgs) Handles CboBranch.Leave
        ' With no branch checked, answering No returns focus to the list. Answering Yes leaves
        ' with an empty selection, which the report treats as no branch filter, and the Aqua
        ' highlight stays.
        If CboBranch.CheckedItems.Count = 0 Then
            If MsgBox("Invalid Branch Selection. Are You Allow", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "A.Sample") = MsgBoxResult.No Then CboBranch.Focus()
        Else
            Call BackColorSk(sender, 0)
        End If
    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub

    Private Sub CmbParty_Enter(sender As Object, e As EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbParty.KeyDown
        ' Enter moves focus on to the ID proof list; F1 calls FillCustomer.
        If e.KeyCode = Keys.Enter Then
            CboIDProof.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            FillCustomer()
        End If
    End Sub

    Private Sub CmbParty_Leave(sender As Object, e As EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_Enter(sender As Object, e As EventArgs) Handles CboCategory.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(sender As Object, e As KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 loads the distinct customer categories with an "ALL" entry, then sends F4, which
            ' opens the combo's drop-down list.
            CboCategory = FillComboBoxNormal(CboCategory, "select Distinct Category Name from Customer Order By Name", MainCon, "ALL")
            Call SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.Enter Then
            TxtCell.Focus()
        End If
    End Sub

    Private Sub CboCategory_Leave(sender As Object, e As EventArgs) Handles CboCategory.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCell_Enter(sender As Object, e As EventArgs) Handles TxtCell.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCell_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCell.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' FillCustomer is called only when a cell number was typed, and focus then moves to
            ' the party box either way.
            If Trim(TxtCell.Text) <> "" Then FillCustomer()
            CmbParty.Focus()
        End If
    End Sub

    Private Sub TxtCell_Leave(sender As Object, e As EventArgs) Handles TxtCell.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub FillCustomer()
    End Sub
    Private Sub DtpFrDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Focus chain for the dates: from-date to to-date, then on to the category list.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpFrDate_ValueChanged(sender As Object, e As EventArgs) Handles DtpFrDate.ValueChanged
    End Sub

    Private Sub DtpToDate_KeyDown(sender As Object, e As KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CboCategory.Focus()
    End Sub

End Class
