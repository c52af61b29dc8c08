' Edits a grid of sales and purchase market rates per metal and stock type, with print and Excel
' export. The load handler reads the current session date, fills the metal and branch combo boxes
' and builds a three-row merged header on Msf. Any edit in the grid enables cmdSave, and that
' enabled state is the unsaved-changes flag the closing handler checks before saving or
' discarding. Saving runs through the shared Save routine and its Saved flag, which each caller
' resets to False first.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid

Partial Public Class FrmMarketRate
    Inherits System.Windows.Forms.Form

    Private Shared r As Integer = 0

    ''' <summary>
    ''' Runs on every activation, so the form returns to 1250 by 650 and normal state each time it
    ''' regains focus, even after the user resized it.
    ''' </summary>
    Private Sub FrmMarketRate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub FrmMarketRate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' Prompts only when cmdSave is enabled; DefaultButton3 makes Cancel the default answer.
    ''' </summary>
    Private Sub FrmMarketRate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim ch As String
        If cmdSave.Enabled = True Then
            ch = MsgBox("Do You Want Save Changes?", vbYesNoCancel + MsgBoxStyle.DefaultButton3, "LANVALIO Warning...")
            ' Cancel keeps the form open; Yes saves and also keeps it open if Save left Saved
            ' False; No disables cmdSave and lets the close go ahead.
            If ch = vbCancel Then
                e.Cancel = True
                Exit Sub
            ElseIf ch = vbYes Then
                Saved = False
                Save()
                If Saved = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                cmdSave.Enabled = False
            End If
        End If
        ' Reached on every close that is not cancelled, so the main form's view is restored
        ' whether or not changes were saved.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmMarketRate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        SkTimer.Enabled = True
        Dim dr As SqlDataReader
        ' The form cannot work without a session date: a missing row or a null CurDate shows a
        ' message and closes the form.
        dr = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If dr.Read Then
            If Not Trim(dr("Dates") & "") = "" Then
                DtpRecDate.Value = Format(dr("Dates"), "dd/MMM/yyyy")
            Else
                MsgBox("Date Session Failed")
                Me.Close()
                ' Exit Sub stops the rest of Load from filling combos and the grid on a form that
                ' is already closing.
                Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
            Exit Sub
        End If


        CboMetalV = FillComboBoxNormal(CboMetalV, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        ' Single quotes in compcode are doubled so the value stays inside its SQL string literal;
        ' e.g. O'K becomes O''K.
        CboBranch = FillComboBoxNormal(CboBranch, "Select Branch Name from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and CompCode='" & Replace(Trim(compcode), "'", "''") & "' Order by Name", MainCon, "")
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        End If

        ' Builds eleven columns: 0 and 8 to 10 are hidden, holding the branch and the codes behind
        ' the visible names, and 3 to 7 hold the rates.
        With Msf
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Cols.Count = 11
            .Item(.Row, 0) = "Branch"
            .Cols(0).Visible = False
            .Item(.Row, 1) = "Metal"
            .Cols(1).Width = 200
            .Item(.Row, 2) = "StockType"
            .Cols(2).Width = 350
            .Item(.Row, 3) = "Sales Rate"
            .Cols(3).Width = 100
            .Item(.Row, 4) = "Purchase Rate"
            .Cols(4).Width = 100
            .Item(.Row, 5) = "Purchase Rate"
            .Cols(5).Width = 100
            .Item(.Row, 6) = "Purchase Rate"
            .Cols(6).Width = 100
            .Item(.Row, 7) = "Purchase Rate"
            .Cols(7).Width = 100
            .Item(.Row, 8) = "StockTypeCode"
            .Item(.Row, 9) = "Metal_code"
            .Item(.Row, 10) = "BranchCode"
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False

            ' With free merging, equal adjacent cells in a merge-enabled row join: row 0 shows one
            ' Purchase Rate cell across columns 4 to 7, and row 1 shows Exchange over 4 and 5 and
            ' Cash over 6 and 7.
            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 4) = "Exchange"
            .Item(.Row, 5) = "Exchange"
            .Item(.Row, 6) = "Cash"
            .Item(.Row, 7) = "Cash"

            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 4) = "By %"
            .Item(.Row, 5) = "By Rate"
            .Item(.Row, 6) = "By %"
            .Item(.Row, 7) = "By Rate"

            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter

            ' All three header rows are fixed, so data rows start at row 3.
            .Rows.Fixed = 3
        End With
    End Sub

    Public Sub New()
        InitializeComponent()
        ' The form opens as an MDI child of MainForm, which is shown first.
        MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub Msf_ChangeEdit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.ChangeEdit
        cmdSave.Enabled = True
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        With Msf
            .Row = .Row
        End With
    End Sub

    ''' <summary>
    ''' Cols.Count is 11, so Enter in column 7, the last rate column, jumps to column 3 of the next
    ''' row; Enter in any other column except 10 moves one column right.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 4 Then
                e.Handled = True
                .Row = .Row + 1
                .Col = 3
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enter inside the cell editor sends a Right arrow keystroke so the cursor steps to the next
    ''' cell after the edit.
    ''' </summary>
    Private Sub Msf_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles Msf.KeyDownEdit
        If e.KeyCode = Keys.Enter Then
            With Msf
                .Row = .Row
                .Col = .Col
                .Focus()
            End With
            SendKeys.Send("{Right}")
        End If
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        With Msf
            cmdSave.Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' Rate columns 3 and up accept only digits, backspace (code 8) and the decimal point; columns
    ''' 0 to 2 reject all typed characters.
    ''' </summary>
    Private Sub Msf_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        With Msf
            cmdSave.Enabled = True
            If .Col > 2 Then
                If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
                    e.Handled = True
                End If
            Else
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
    End Sub

    Private Sub Msf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.TextChanged
        cmdSave.Enabled = True
    End Sub

    Private Sub Msf_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles Msf.ValidateEdit
        ' Edited text is uppercased before the grid takes the value.
        Msf.Editor.Text = Msf.Editor.Text.ToUpper
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Msf.Rows.Add()
        Dim sno As Integer = 0
        Dim Row As Integer = 0

        With Msf
            For Row = 1 To .Rows.Count - 1
                If .Rows(Row).Visible = True Then
                    sno = sno + 1
                    .Item(Row, 0) = sno
                    .Col = 1
                    .Focus()
                End If
            Next
        End With
        cmdSave.Enabled = True

    End Sub

    ''' <summary>
    ''' Numbers each visible row from 1 in column 0, skipping hidden rows; e.g. rows 1 to 4 with row
    ''' 2 hidden get 1, blank, 2 and 3.
    ''' </summary>
    Private Sub SnoFill()
        Dim sno As Integer = 0
        Dim Row As Integer = 0

        With Msf
            For Row = 1 To .Rows.Count - 1
                If .Rows(Row).Visible Then
                    sno = sno + 1
                    .Item(Row, 0) = sno
                    .Col = 1
                    .Focus()
                End If
            Next Row
        End With
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim pd As PrintDocument
        Dim CriStr As String = ""
        Dim HeadStr As String = ""

        HeadStr = "STOCK TYPE MASTER AS ON " + Now().ToString("dd/MMM/yyyy")

        pd = Msf.PrintParameters.PrintDocument
        ' Margins are in hundredths of an inch, so the left margin is half an inch and top and
        ' bottom one inch.
        With pd.DefaultPageSettings
            .Landscape = False
            .Margins.Left = 50
            .Margins.Top = 100
            .Margins.Bottom = 100
            .Margins.Right = 10
        End With

        ' The flags fit the grid to the page width and show page setup, print and preview dialogs;
        ' the two leading tabs place the page counter after two empty footer sections.
        Msf.PrintGrid("STOCKTYPEMASTER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, HeadStr, "" & vbTab & vbTab & "Page {0} of {1}")

    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Dim objExcel As Object
        Dim ExDia As New SaveFileDialog()
        Dim fileName As String = ""
        ExDia.Filter = "(*.xls)|*.xls"

        ' A cancelled dialog leaves fileName empty, which reports an invalid file and stops before
        ' writing.
        If ExDia.ShowDialog() = DialogResult.OK Then
            fileName = ExDia.FileName
        End If
        ExDia.Dispose()

        If Trim(fileName) = "" Then : MsgBox("InValid File") : Exit Sub : End If

        ' IncludeFixedCells writes the three header rows along with the data.
        Msf.SaveExcel(fileName, "STOCKTYPEMASTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

        ' The file is already written at this point, so if Excel cannot be started only the
        ' opening step is skipped.
        objExcel = StartExcel()
        If objExcel Is Nothing Then
            MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
        Else
            objExcel.Workbooks.Open(fileName)
            objExcel.Visible = True
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Saved is reset first so that only a successful Save run can set it True and disable the
        ' button.
        Saved = False
        Save()
        If Saved Then cmdSave.Enabled = False
    End Sub

End Class
