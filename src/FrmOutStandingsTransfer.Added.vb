Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ' Controls the layout creates, declared as the sibling outstanding screens declare them.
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

    ' The fields' focus colours, and the changes that nothing further hangs on.
    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.Enter, CboOthers.Enter, CboPBranch.Enter, TxtFilter.Enter, TxtOthers.Enter, TxtPartySearch.Enter, TxtTDS.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.Leave, CboOthers.Leave, TxtFilter.Leave, TxtOthers.Leave, TxtPartySearch.Leave, TxtTDS.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOthers.SelectedIndexChanged, MsfSpecial.Click, TxtFilter.TextChanged, TxtOthers.TextChanged, TxtPartySearch.TextChanged, TxtTDS.TextChanged
    End Sub

    ''' <summary>Enter takes the filter's value; a new kind of filter clears it.</summary>
    Private Sub CboFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFilter.KeyDown
        If e.KeyCode = Keys.Enter Then TxtFilter.Focus()
    End Sub

    Private Sub CboFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.SelectedIndexChanged
        TxtFilter.Text = ""
    End Sub

    ''' <summary>Enter views the receipts with the filter.</summary>
    Private Sub TxtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFilter.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick)
    End Sub

    ''' <summary>Enter goes on from the TDS to the other deduction.</summary>
    Private Sub TxtTDS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTDS.KeyDown
        If e.KeyCode = Keys.Enter Then TxtOthers.Focus()
    End Sub

    ''' <summary>Enter asks for the other deduction's account when there is one, else goes on to the discount.</summary>
    Private Sub TxtOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthers.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtOthers.Text) <> 0 Then CboOthers.Focus() Else TxtDiscount.Focus()
        End If
    End Sub

    ''' <summary>F1 lists the account heads for the other deduction; Enter goes on to the discount.</summary>
    Private Sub CboOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOthers.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboOthers = FillComboBox1(CboOthers, "Select CusName Name,CusCode Code From Customer where CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') and isnull(de,'')<>'Y' order by CusName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            TxtDiscount.Focus()
        End If
    End Sub

    ''' <summary>Enter looks the party up by the ID or cell typed here, as the party box does.</summary>
    Private Sub TxtPartySearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPartySearch.KeyDown
        If e.KeyCode = Keys.Enter And Trim(TxtPartySearch.Text) <> "" Then
            CmbParty.Text = Trim(TxtPartySearch.Text)
            CmbParty_KeyDown(CmbParty, e)
        End If
    End Sub

    ''' <summary>Escape closes the month-wise abstract.</summary>
    Private Sub MsfSpecial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSpecial.KeyDown
        If e.KeyCode = Keys.Escape Then MsfSpecial.Visible = False
    End Sub
End Class
