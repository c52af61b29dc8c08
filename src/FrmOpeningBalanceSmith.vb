' Edits one smith's opening at a time in the OpeningBal rows whose projectcode is 4, where a row
' with de='Y' no longer counts. Choosing a metal narrows CmbParty to smiths whose account carries
' the first letter of that metal's name. Enter on a party, or a double-click in the grid, loads
' the saved figures through ShowOpening. CmdSave marks the old rows de='Y' and inserts new ones
' inside a single transaction. CmbParty text carries the customer code after a backtick, and both
' loading and saving parse the code from there.
Imports System.Data.SqlClient
' The smith opening balance screen (MnuOpeningStockSmith): a smith's opening amount and pure weight,
' each received (R) or issued (I), kept in OpeningBal under ProjectCode 4, where the smith screens'
' balances read it (receipts add, issues subtract). Saving a smith's opening replaces the one
' before; the list shows every smith's.
Public Class FrmOpeningBalanceSmith

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmOpeningBalanceSmith_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        ' Only metal names are loaded, and only the first letter of the chosen name is used later
        ' to pick smiths and to fill the metal column.
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        ' Both side combos default to RECEIPT. Save stores only the first letter, R or I.
        For Each Cbo As ComboBox In New ComboBox() {CboAmountType, CboWeightType}
            Cbo.Items.Clear()
            Cbo.Items.Add("RECEIPT")
            Cbo.Items.Add("ISSUE")
            Cbo.Text = Cbo.Items(0)
        Next
        FillList()
    End Sub

    Private Sub FrmOpeningBalanceSmith_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    ''' <summary>The smiths of the metal chosen.</summary>
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        ' Customers marked deleted in either AcHeadMaster or the Customer table are left out.
        CmbParty = SKFillCombo1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')=@Metal Order By B.CusName", TranCon, "", 1, "@Metal", Mid(Trim(CboMetal.Text), 1, 1))
    End Sub

    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty.Focus()
    End Sub

    ''' <summary>The smith's opening as saved, ready to change.</summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' "SMITH`25" gives 25; text with no backtick is rejected on the next line.
        Dim Smith As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        If InStr(CmbParty.Text, "`") <= 0 Or Smith <= 0 Then MsgBox("Invalid Party") : CmbParty.Focus() : Exit Sub
        ShowOpening(Smith)
        TxtAmount.Focus()
    End Sub

    Private Sub ShowOpening(ByVal Smith As Double)
        ' This aggregate has no GROUP BY, so it always returns one row. A smith with no live rows
        ' gets nulls, which Val turns into 0, showing 0.00 as RECEIPT.
        Dim Rd As SqlDataReader = SKReader("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight from OpeningBal where cuscode=@CusCode and projectcode=4 and isnull(de,'')<>'Y'", TranCon, "@CusCode", Smith)
        TxtAmount.Text = "" : TxtWeight.Text = ""
        If Rd.Read Then
            ' The box shows the size and the combo the sign: a receipt of 500 and an issue of 800
            ' sum to -300, shown as 300.00 with ISSUE.
            TxtAmount.Text = Format(Math.Abs(Val(Rd("Amount") & "")), "0.00")
            CboAmountType.Text = IIf(Val(Rd("Amount") & "") < 0, "ISSUE", "RECEIPT")
            TxtWeight.Text = Format(Math.Abs(Val(Rd("Weight") & "")), "0.000")
            CboWeightType.Text = IIf(Val(Rd("Weight") & "") < 0, "ISSUE", "RECEIPT")
        End If
        Rd.Close()
    End Sub

    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then CboAmountType.Focus()
    End Sub

    Private Sub CboAmountType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAmountType.KeyDown
        If e.KeyCode = Keys.Enter Then TxtWeight.Focus()
    End Sub

    Private Sub TxtWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWeight.KeyDown
        If e.KeyCode = Keys.Enter Then CboWeightType.Focus()
    End Sub

    Private Sub CboWeightType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWeightType.KeyDown
        If e.KeyCode = Keys.Enter Then CmdSave.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim Smith As Double = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        If InStr(CmbParty.Text, "`") <= 0 Or Smith <= 0 Then MsgBox("Invalid Party") : CmbParty.Focus() : Exit Sub
        ' At least one of amount and weight must be nonzero.
        If Val(TxtAmount.Text) = 0 And Val(TxtWeight.Text) = 0 Then MsgBox("Invalid Entry") : TxtAmount.Focus() : Exit Sub
        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "Jewel Desk") = MsgBoxResult.No Then MsgBox("No Record Save") : Exit Sub
        Dim Con As New SqlConnection(TranStr)
        Con.Open()
        Dim Tran As SqlTransaction = Con.BeginTransaction
        Try
            ' The command first marks every live opening row of this smith as deleted. All insert
            ' parameters are added now so the same command can run the inserts next.
            Dim Cmd As New SqlCommand("Update OpeningBal set de='Y' where cuscode=@CusCode and projectcode=4 and isnull(de,'')<>'Y'", Con, Tran)
            With Cmd.Parameters
                .AddWithValue("@CusCode", Smith)
                .AddWithValue("@Metal", Mid(Trim(CboMetal.Text), 1, 1))
                ' Opening rows are dated at the start of the financial year chosen on MainForm.
                .AddWithValue("@RDate", Format(MainForm.DtpFinancialYearFrDate.Value, "dd/MMM/yyyy"))
                .AddWithValue("@Updated", Now.ToString("dd/MMM/yyyy"))
                ' The time parts are not zero padded, so 9:05:07 is stored as 9:5:7.
                .AddWithValue("@UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second)
                .AddWithValue("@Amount", 0D)
                .AddWithValue("@Weight", 0D)
                .AddWithValue("@RecIss", "")
            End With
            Cmd.ExecuteNonQuery()
            ' The @Weight value fills Pureweight, Weight and NetWeight alike, and the branch comes
            ' from DefaultBranch.
            Cmd.CommandText = "insert into OpeningBal (cuscode,metal,RDate,Amount,Pureweight,Weight,NetWeight,RecIss,projectcode,Branch,Remarks,de,edi,updated,uptime) values (@CusCode,@Metal,@RDate,@Amount,@Weight,@Weight,@Weight,@RecIss,4," & Val(DefaultBranch) & ",'OPENING','N','N',@Updated,@UpTime)"
            ' The amount and the weight each go in on their own side.
            If Val(TxtAmount.Text) <> 0 Then
                ' @Weight is still 0 from setup, so this row carries only the amount.
                Cmd.Parameters("@Amount").Value = CDec(Format(Val(TxtAmount.Text), "0.00"))
                Cmd.Parameters("@RecIss").Value = Mid(Trim(CboAmountType.Text), 1, 1)
                Cmd.ExecuteNonQuery()
            End If
            If Val(TxtWeight.Text) <> 0 Then
                ' The amount is reset so the weight row does not repeat it: 1000 received and 12.5
                ' issued give the rows (1000, 0, R) and (0, 12.5, I).
                Cmd.Parameters("@Amount").Value = 0D
                Cmd.Parameters("@Weight").Value = CDec(Format(Val(TxtWeight.Text), "0.000"))
                Cmd.Parameters("@RecIss").Value = Mid(Trim(CboWeightType.Text), 1, 1)
                Cmd.ExecuteNonQuery()
            End If
            ' Committing only after the mark and both inserts means a failure rolls everything
            ' back, and the earlier opening stays live.
            Tran.Commit()
        Catch ex As Exception
            Tran.Rollback()
            MsgBox(ex.Message)
            ' Leaving from the Catch still runs Finally, which closes the connection.
            Exit Sub
        Finally
            Con.Close()
        End Try
        MsgBox("Saved")
        ' The metal and both side combos keep their values for the next smith.
        TxtAmount.Text = "" : TxtWeight.Text = "" : CmbParty.Text = ""
        FillList()
        CmbParty.Focus()
    End Sub

    ''' <summary>The smith chosen in the list loses the opening balance.</summary>
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If Msf.Row < 1 Then MsgBox("Select the Smith") : Exit Sub
        If MsgBox("Do You Want Delete", MsgBoxStyle.YesNo, "Jewel Desk") = MsgBoxResult.No Then Exit Sub
        ' Marks all live rows of the chosen smith as deleted, taking CusCode from the hidden grid
        ' column.
        Dim Cmd As New SqlCommand("Update OpeningBal set de='Y' where cuscode=@CusCode and projectcode=4 and isnull(de,'')<>'Y'", New SqlConnection(TranStr))
        Cmd.Parameters.AddWithValue("@CusCode", Val(Msf.Item(Msf.Row, "CusCode") & ""))
        Cmd.Connection.Open()
        Cmd.ExecuteNonQuery()
        Cmd.Connection.Close()
        FillList()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>Choosing a smith in the list brings the opening up to change.</summary>
    Private Sub Msf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.DoubleClick
        If Msf.Row < 1 Then Exit Sub
        ' Rebuilds the name`code text, so CmdSave can parse the code back out.
        CmbParty.Text = Trim(Msf.Item(Msf.Row, "Smith") & "") & "`" & Val(Msf.Item(Msf.Row, "CusCode") & "")
        ShowOpening(Val(Msf.Item(Msf.Row, "CusCode") & ""))
        TxtAmount.Focus()
    End Sub

    Private Sub FillList()
        ' Gives one row per customer code with the net amount and the net pure weight, named from
        ' the Customer table and sorted by that name.
        Dim Da As New SqlDataAdapter("select (select top 1 CusName from " & MAINDB & ".dbo.Customer where CusCode=D.CusCode) Smith,SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight,CusCode from OpeningBal D where projectcode=4 and isnull(de,'')<>'Y' group by CusCode order by Smith", TranStr)
        Dim Ds As New DataSet
        Da.Fill(Ds, "SKOpenSmith" & Node_ID)
        With Msf
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKOpenSmith" & Node_ID)
            ' Column 3 is CusCode. It is hidden but read by Msf_DoubleClick and CmdDelete.
            .Cols(0).Width = 300 : .Cols(1).Width = 120 : .Cols(2).Width = 120 : .Cols(3).Visible = False
            .AllowEditing = False
        End With
    End Sub
End Class
