' Maintains the ParamControl table through a code combo, a grid of all its rows and four value
' boxes. The combo and grid are filled by ParamList. A code typed into the combo, or a grid row
' picked with Enter, fills the boxes, and Save or Delete writes through MasterWrite. ParamList
' runs again after each successful write so both lists show the table's current rows.
Imports System.Data.SqlClient
''' <summary>
''' Settings (ParamControl): each parameter's text, number, decimal and date, as SKPARAMCONTROL
''' reads them by their column (ParamText, paramlong, ParamDouble, ParamDate). A parameter
''' chosen from the list or by its code comes into the entry; the text keeps its case.
''' </summary>
Public Class FrmParamControl
    Public Sub New()
        InitializeComponent()
        ' Setting MdiParent and showing MainForm makes the screen open inside the main window.
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmParamControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call ParamList()
    End Sub

    Private Sub ParamList()
        CboParamCode = FillComboBoxNormal(CboParamCode, "Select paramcode Name from ParamControl Order by Name", MainCon, "")
        ' paramcode is selected twice. The Code copy is the one both key handlers search and read,
        ' and the paramcode copy is only widened for display.
        MasterView(MsfView, "Select 0 SNo,paramcode Code,paramcode,ParamText,paramlong,ParamDouble,ParamDate from ParamControl order by paramcode")
        MsfView.Cols("paramcode").Width = 200
    End Sub

    Private Sub CboParamCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboParamCode.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' Row 0 is the header, so the search starts at 1. The match ignores case and surrounding
        ' spaces, so "estimatecode " finds the row ESTIMATECODE.
        For LopI As Integer = 1 To MsfView.Rows.Count - 1
            ' On a match the row is selected and the same Enter is replayed through
            ' MsfView_KeyDown, which fills the boxes from that row.
            If UCase(MsfView.Item(LopI, "Code") & "") = UCase(Trim(CboParamCode.Text)) Then MsfView.Row = LopI : Call MsfView_KeyDown(MsfView, e) : Exit Sub
        Next
        ' An unknown code clears the boxes so a new parameter starts empty.
        TxtParamText.Text = "" : TxtParamLong.Text = "" : TxtParamDouble.Text = "" : TxtParamDate.Text = ""
        TxtParamText.Focus()
    End Sub

    Private Sub Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParamText.KeyDown, TxtParamLong.KeyDown, TxtParamDouble.KeyDown, TxtParamDate.KeyDown
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, False, True)
    End Sub

    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        ' Rows below 1 hold no parameter, so nothing is copied from them.
        If e.KeyCode <> Keys.Enter Or MsfView.Row < 1 Then Exit Sub
        With MsfView
            CboParamCode.Text = .Item(.Row, "Code") & "" : TxtParamText.Text = .Item(.Row, "ParamText") & "" : TxtParamLong.Text = .Item(.Row, "paramlong") & ""
            ' The date box is filled only when the cell holds a date and is otherwise left blank.
            TxtParamDouble.Text = .Item(.Row, "ParamDouble") & "" : TxtParamDate.Text = IIf(IsDate(.Item(.Row, "ParamDate")), Format(.Item(.Row, "ParamDate"), "dd/MMM/yyyy"), "")
        End With
        TxtParamText.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' The code is counted with the same uppercasing and trimming Save writes, so an existing
        ' row is found whatever case was typed.
        Dim Cmd As New SqlCommand("select count(*) from ParamControl where paramcode=@paramcode", New SqlConnection(MainStr))
        Cmd.Parameters.AddWithValue("@paramcode", UCase(Trim(CboParamCode.Text)))
        Cmd.Connection.Open()
        Dim Found As Integer = Cmd.ExecuteScalar()
        Cmd.Connection.Close()
        ' The key argument is the code only when such a row exists, and blank otherwise. Blank
        ' number boxes pass Nothing rather than 0, so "" stores no value while "12" stores 12. The
        ' date is passed only when the text parses as a date.
        If MasterWrite("ParamControl", "paramcode", "paramcode", "", MasterLine(IIf(Found > 0, UCase(Trim(CboParamCode.Text)), ""), False, "paramcode", UCase(Trim(CboParamCode.Text)),
                       "ParamText", Trim(TxtParamText.Text), "paramlong", If(Trim(TxtParamLong.Text) = "", Nothing, CObj(Val(TxtParamLong.Text))),
                       "ParamDouble", If(Trim(TxtParamDouble.Text) = "", Nothing, CObj(Val(TxtParamDouble.Text))), "ParamDate", If(IsDate(TxtParamDate.Text), CObj(CDate(TxtParamDate.Text)), Nothing))) Then
            Call ParamList()
        End If
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If Trim(CboParamCode.Text) = "" Then MsgBox("Select The Parameter", MsgBoxStyle.Information, "LANVALIO") : Exit Sub
        ' The list reloads only when MasterWrite reports success, so a failed delete leaves the
        ' grid as it was.
        If MasterWrite("ParamControl", "paramcode", "paramcode", "", MasterLine(CboParamCode.Text, True)) Then Call ParamList()
    End Sub

    Private Sub CmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub
End Class
