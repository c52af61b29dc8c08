' Sets up a tag PC update form. On load it sizes the window, fills the lot-type and wastage/MC/HM
' unit lists, builds the product filters and the estimate-database prefix, then fills the metal
' and category lists and starts the form timer. On activation it resizes again and minimizes the
' other open forms. Keys on the tagged grid set or clear the column 0 "Y" marks or delete rows,
' and each of these reruns CalcLot so the lot figures follow the selection. The same handler
' prints the grid with a header chosen by company code, or saves it as .xls and opens it in Excel.
Imports System.Data.SqlClient
Imports EBarcodeData
Partial Public Class FrmTagPCUpdate
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdShow As System.Windows.Forms.Button

    ''' <summary>
    ''' Size and key preview are applied again on each activation, so the layout is restored
    ''' whenever the form comes back to the front.
    ''' </summary>
    Private Sub FrmTagPCUpdate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form whose Tag is not "mainform" and whose Name differs from this
    ''' form's Name, so the main window and this form stay as they are.
    ''' </summary>
    Private Sub VisibleSep()
        For Each Frm As Form In Application.OpenForms
            ' And evaluates both sides. Trim of a Nothing Tag gives an empty string, so forms
            ' without a Tag are minimized too.
            If Trim(Frm.Tag) <> "mainform" And Trim(Frm.Name) <> Me.Name Then
                Frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub FrmTagPCUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' Only for these company codes are products excluded when they are linked in LinkProduct
        ' (not marked 'N', project code other than 4). The D version is the same filter for
        ' queries that alias the table as D. For other codes both fields keep their existing
        ' values.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "SRRQ0" _
            Then
            Productfilter = " and isnull(ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterD = " and isnull(D.ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
        End If

        With CboTypeLot
            .Items.Clear()
            .Items.Add("PCS")
            .Items.Add("WEIGHT")
            ' The lot type defaults to WEIGHT, which is index 1.
            .Text = .Items(1)
        End With
        ' The wastage, MC and HM unit lists share the same five choices and each defaults to "%"
        ' at index 0.
        With CboWasLot
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        With CboMCLot
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        With CboHMLot
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With

        ' With ESTIMATESERVER set, the prefix becomes "[server]." plus ESTIMATECODE plus the last
        ' four characters of TRANDB plus ".Dbo.". For example, a TRANDB of "ABC2324" gives
        ' Mid(...,4) = "2324". A blank ESTIMATECODE leaves StrEstimate blank. Without a server,
        ' the local TRANDB is used.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrEstimate) <> "" Then
                StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
                StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        Else
            StrEstimate = TRANDB & ".Dbo."
        End If
        ' Metals are listed by name, with the metal code as the second column.
        CboMetal = FillComboBox1(CboMetal, "Select MetalName Name,MetalCode Code from Metal Order by Name", MainCon, "", 0)

        ' Only categories of customers that are not flagged de='Y' and that have an unflagged
        ' account head in the transaction database are offered.
        CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and " _
            & "CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")

        Call AddProc()

        Me.CboCategory.Focus()
        ' The timer is enabled only after all lists are filled and focus is set.
        Me.SkTimer.Enabled = True
    End Sub


    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows MainForm, so MainForm must already exist
    ''' when this form is constructed.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Pattern 1 gives aqua, 2 gives transparent and any other value gives white. Str is
    ''' late-bound, so an object without a backcolor member fails at run time.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Column 0 holds the "Y" selection mark. The select-all and clear-all loops start at row 1 to
    ''' skip the header row.
    ''' </summary>
    Private Sub MsfTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTaged.KeyDown
        With MsfTaged
            If e.KeyCode = Keys.Space Then
                If Trim(.Item(.Row, 0) & "") = "Y" Then
                    .Item(.Row, 0) = ""
                Else
                    .Item(.Row, 0) = "Y"
                End If
                CalcLot()
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For SNo As Integer = 1 To .Rows.Count - 1
                    .Item(SNo, 0) = "Y"
                Next
                CalcLot()
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For SNo As Integer = 1 To .Rows.Count - 1
                    .Item(SNo, 0) = ""
                Next
                CalcLot()
            ElseIf e.KeyCode = Keys.Escape Then
                Call CalcLot()
                CboTypeLot.Focus()
            ElseIf e.KeyCode = Keys.Delete Then
                ' Only non-fixed rows can be removed. On a header row only CalcLot runs.
                If .Row >= .Rows.Fixed Then .Rows.Remove(.Row)
                Call CalcLot()
            ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
                Dim Str_Title, str_datas, Cname, reptname As String

                reptname = ""
                Cname = ""

                Dim printdoc As System.Drawing.Printing.PrintDocument = .PrintParameters.PrintDocument
                With printdoc.DefaultPageSettings
                    .Landscape = False

                    ' Margins are in hundredths of an inch. These company codes get narrower top
                    ' and bottom margins.
                    If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" _
                        Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                        .Margins.Left = 100
                        .Margins.Top = 200
                        .Margins.Bottom = 200
                        .Margins.Right = 100

                    Else

                        .Margins.Left = 75
                        .Margins.Top = 400
                        .Margins.Bottom = 300
                        .Margins.Right = 100
                    End If
                End With
                Dim R As Integer = 0
                Cname = ""
                ' Brnam is never filled here, so the header always prints "Branch :" with no name
                ' after it.
                Dim Brnam As String = ""
                Cname = "TAG PC REPORT "
                Cname = Cname & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                Str_Title = ""
                ' A few company codes get a fixed multi-line header. All other codes use COM and
                ' city.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" _
                    Then
                    Str_Title = " " & vbTab & "GOLDEN STAR JEWELS" & vbNewLine & "101, First Street," & vbNewLine & "EASTVILLE" & vbNewLine & "" & _
                      "TAMIL NADU" & vbNewLine & "Branch : " & Brnam & vbNewLine & "" & Cname

                ElseIf UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Then
                    Str_Title = " " & vbTab & "GOLDEN STAR JEWELS" & vbNewLine & "202, Second Street," & vbNewLine & "EASTVILLE" & vbNewLine & "" & _
                      "TAMIL NADU" & vbNewLine & "Branch : " & Brnam & vbNewLine & "" & Cname
                ElseIf UCase(Trim(compcode)) = "SRRI0" Then
                    Str_Title = " " & vbTab & "GOLDEN STAR JEWELS" & vbNewLine & "303, Third Road," & vbNewLine & "WESTVILLE" & vbNewLine & "" & _
                      "TAMIL NADU" & vbNewLine & "Branch : " & Brnam & vbNewLine & "" & Cname

                ElseIf UCase(Trim(compcode)) = "SRRC8" Then
                    Str_Title = " " & vbTab & "GOLDEN STAR JEWELS" & vbNewLine & "404, Fourth Road," & vbNewLine & "NORTHVILLE" & vbNewLine & "" & _
                      "TAMIL NADU" & vbNewLine & "Branch : " & Brnam & vbNewLine & "" & Cname
                Else
                    Str_Title = " " & vbTab & "" & COM & vbNewLine & "" & city & vbNewLine & "Branch : " & Brnam & vbNewLine & "" & Cname
                End If

                ' Because str_datas starts empty, the footer reduces to "Page {0} of {1}", which
                ' PrintGrid fills with the page number and page count.
                str_datas = ""
                If Trim(str_datas) <> "" Then str_datas = str_datas & ", "
                str_datas = " " & vbTab & str_datas & vbNewLine & "  Page {0} of {1}"

                .PrintParameters.FooterFont = New Font("Times New Roman (Western)", 8, FontStyle.Regular)
                .PrintParameters.HeaderFont = New Font("Times New Roman (Western)", 10, FontStyle.Regular)

                ' The grid is scaled to the page width and its last column is stretched. The page
                ' setup and preview dialogs are shown before anything prints.
                .PrintGrid("TAGPCREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or _
                  C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, Str_Title, str_datas)
            ElseIf e.KeyCode = Keys.F4 Then
                Dim mstrTempFile As String

                Dim dlgSave As New SaveFileDialog
                Dim ExcelApp As Object
                mstrTempFile = ""

                dlgSave.Filter = "(*.xls)|*.xls"
                If dlgSave.ShowDialog = DialogResult.OK Then
                    mstrTempFile = dlgSave.FileName
                End If
                dlgSave.Dispose()
                ' Cancelling the save dialog leaves the name empty, so the handler shows a message
                ' and exits.
                If Trim(mstrTempFile) = "" Then
                    MsgBox("InValid File")
                    Exit Sub
                End If
                ' Fixed cells are included so the column headers are saved too, on a sheet named
                ' "PCReport".
                .SaveExcel(mstrTempFile, "PCReport", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                '------ OPEN EXCEL TO VIEW ---------
                ExcelApp = StartExcel()
                ' The workbook is already written when StartExcel returns Nothing; only the
                ' viewing step is skipped.
                If ExcelApp Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' Excel is driven late-bound. The saved file is opened and the application is made
                ' visible to the user.
                ExcelApp.Workbooks.Open(mstrTempFile)
                ExcelApp.Visible = True

            End If
        End With
    End Sub


End Class
