Imports System.Data.SqlClient
' The accounts, cash and GST reports that the menu opens:
' the day book, the receipt report, the cash counter detail and transactions, the tax-wise
' sales, the HSN summary and the GST returns. Each is this screen with its own query
' (frmCashBook, FrmReceiptReport, ...): the rows of the chosen period and branch (and filter,
' where the report has one) from the tables the vouchers and bills are saved in, with a total
' row of the columns that add up.
Partial Public Class FrmPeriodReport
    Inherits System.Windows.Forms.Form

    ' Set by each report: its query on the year's database, with @FrDate, @ToDate, @Branch (0
    ' for all) and @Filter; the filter's label and list (Name, Code; none when blank), the
    ' columns to total, and the column the total row is named in.
    Protected ReportSql As String = ""
    Protected FilterName As String = ""
    Protected FilterSql As String = ""
    Protected TotalCols As String() = {}
    Protected TotalAt As String = ""

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmPeriodReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LblHead.Text = Me.Text
        CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' order by Branch", MainCon, "ALL", 1)
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        LblFilter.Text = FilterName
        LblFilter.Visible = FilterSql <> "" : CboFilter.Visible = FilterSql <> ""
        If FilterSql <> "" Then
            CboFilter = FillComboBox1(CboFilter, FilterSql, MainCon, "ALL", 0)
            CboFilter.Text = CboFilter.Items(0)
        End If
        DtpFrDate.Value = ServerDate
        DtpToDate.Value = ServerDate
    End Sub

    Private Shared Function CodeOf(ByVal Box As ComboBox) As String
        If InStr(Box.Text, "`") = 0 Then Return "0"
        Return Trim(Mid(Box.Text, InStr(Box.Text, "`") + 1))
    End Function

    Protected Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If DtpFrDate.Value.Date > DtpToDate.Value.Date Then MsgBox("Invalid Date") : DtpFrDate.Focus() : Exit Sub
        Dim Table As New DataTable
        Using Con As New SqlConnection(TranStr)
            Dim Da As New SqlDataAdapter(ReportSql, Con)
            Da.SelectCommand.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
            Da.SelectCommand.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
            Da.SelectCommand.Parameters.AddWithValue("@Branch", CInt(Val(CodeOf(CboBranch))))
            Da.SelectCommand.Parameters.AddWithValue("@Filter", CodeOf(CboFilter))
            Da.Fill(Table)
        End Using
        If Table.Rows.Count = 0 Then MsgBox("No Records") : Exit Sub
        If TotalCols.Length > 0 Then
            For Each C As DataColumn In Table.Columns
                C.ReadOnly = False : C.AllowDBNull = True
            Next
            Dim Total As DataRow = Table.NewRow()
            For Each C As String In TotalCols
                Dim Sum As Double = 0
                For Each R As DataRow In Table.Rows
                    Sum += Val(R(C) & "")
                Next
                Total(C) = Sum
            Next
            If Table.Columns(TotalAt).DataType Is GetType(String) Then Total(TotalAt) = "TOTAL"
            Table.Rows.Add(Total)
        End If
        Msf.DataSource = Nothing
        Msf.DataSource = Table
        Msf.Focus()
    End Sub

    Protected Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmPeriodReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    ''' <summary>Enter moves on to the next field, and from the last one views.</summary>
    Protected Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown, DtpToDate.KeyDown, CboBranch.KeyDown, CboFilter.KeyDown
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    ''' <summary>F4 on the report posts it to Excel, as the other reports do.</summary>
    Protected Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.F4 Then FlexGridToExcelColor(Msf)
        If e.KeyCode = Keys.Escape Then DtpFrDate.Focus()
    End Sub
End Class
