Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ' Controls the layout creates and no piece declared, as the sibling outstanding screens
    ' declare them.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CusflxE As System.Windows.Forms.ListView
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Public WithEvents TxtCusCodeE As System.Windows.Forms.TextBox
    Public WithEvents TxtPanNoE As System.Windows.Forms.TextBox
    Friend WithEvents Label1, Label2, Label3, Label4, Label6, Label7, Label8, Label9, Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11, Label12, Label13, Label14, Label15, Label20, Label24, Label25, Label26 As System.Windows.Forms.Label

    ' The save's insert text and the print's counters.
    Dim StrColumn As String, StrInsert As String
    Dim StrProjectCode As Double, StrAgainstCode As Double
    Dim TRANS As SqlTransaction
    Dim reccount As Integer, ReportPageNo As Integer

    ''' <summary>
    ''' The company of the branch the outstanding goes to, written as TransCompCode: the receiving
    ''' branch (FrmOutstandingsTransferReceived) takes the rows whose TransCompCode is its own.
    ''' </summary>
    Private ReadOnly Property TransferCompCode As String
        Get
            Using Con As New SqlConnection(MainStr)
                Con.Open()
                Dim Cmd As New SqlCommand("Select compcode from Branch where BranchCode=@Branch", Con)
                Cmd.Parameters.AddWithValue("@Branch", CInt(Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1)))))
                Return UCase(Trim(Cmd.ExecuteScalar() & ""))
            End Using
        End Get
    End Property

    ''' <summary>Enter goes on from the branch to the party's branch.</summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then CboPBranch.Focus()
    End Sub
End Class
