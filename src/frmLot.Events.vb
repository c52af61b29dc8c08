Imports System.Data.SqlClient

' The control events of the screen: the handlers of its sibling screens
' where they have one for the same control, else the focus colours, Enter to the next field and
' the figures' key filter that its other fields have.
Partial Class frmLot

    ''' <summary>The focus colour of the fields, as the screen's other fields take it.</summary>
    Private Sub Fields_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch1.Enter, CboProName1.Enter, CboSubProName1.Enter, CboTypeLot.Enter, TxtDiaCt.Enter, TxtFrLotNo.Enter, TxtStAmt.Enter, TxtStCt.Enter, TxtToLotNo.Enter, cboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Fields_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch1.Leave, CboProName1.Leave, CboSubProName1.Leave, TxtDiaPcs.Leave, TxtFrLotNo.Leave, TxtStPcs.Leave, TxtToLotNo.Leave, cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter goes on to the next field.</summary>
    Private Sub Fields_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDesiner1.KeyDown, CboProName1.KeyDown, CboSubProName1.KeyDown, CboTypeLot.KeyDown, DtpFrDate.KeyDown, DtpToDate.KeyDown, TxtDiaCt.KeyDown, TxtFrLotNo.KeyDown, TxtStAmt.KeyDown, TxtStCt.KeyDown, TxtStWt.KeyDown, TxtToLotNo.KeyDown, cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub Fields_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiaPcs.TextChanged, TxtStPcs.TextChanged, CboBranch1.SelectedIndexChanged, CboDesiner1.SelectedIndexChanged, CboProName.SelectedIndexChanged, CboProName1.SelectedIndexChanged, cboMetal.SelectedIndexChanged, DtpFrDate.ValueChanged, DtpToDate.ValueChanged, Panel1.Paint

    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        CboDesiner_KeyDown(CboDesiner, New KeyEventArgs(Keys.Escape))
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMain.Click

    End Sub

    ''' <summary>The lot list's filter: dates, lot numbers and the product, branch, smith and metal.</summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Panel2.Visible = True
        Panel2.BringToFront()
        DtpFrDate.Focus()
    End Sub

    ''' <summary>The lots of the filter, listed in Msf as its print (D) and report (Ctrl+P) read them.</summary>
    Private Sub cmdRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRun.Click
        Dim Da As New SqlDataAdapter("", TranStr)
        Dim Cmd As SqlCommand = Da.SelectCommand
        Cmd.CommandText = "select D.LotNo,D.IDate,(select top 1 ProName from " & MAINDB & ".dbo.Product where ProCode=D.ProCode) ProName,(select top 1 SubProName from " & MAINDB & ".dbo.SubProduct where SubCode=D.SubCode) SubProName," &
            "D.Piece,D.GrsWeight,D.NetWeight,(select top 1 CusName from " & MAINDB & ".dbo.Customer where CusCode=D.Maker) MakerName,D.Branch,D.RefNo,D.YearControl,D.IntLineSet from Lot D where isnull(D.de,'')<>'Y' and D.IDate between @Fr and @To"
        Cmd.Parameters.AddWithValue("@Fr", DtpFrDate.Value.Date)
        Cmd.Parameters.AddWithValue("@To", DtpToDate.Value.Date)
        For Each F As KeyValuePair(Of String, Double) In New Dictionary(Of String, Double) From {
                {"D.LotNo>=", Val(TxtFrLotNo.Text)}, {"D.LotNo<=", Val(TxtToLotNo.Text)}, {"D.ProCode=", CodePart(CboProName1.Text)},
                {"D.SubCode=", CodePart(CboSubProName1.Text)}, {"D.Branch=", CodePart(CboBranch1.Text)}, {"D.Maker=", CodePart(CboDesiner1.Text)}}
            If F.Value > 0 Then
                Cmd.CommandText = Cmd.CommandText & " and " & F.Key & "@P" & Cmd.Parameters.Count
                Cmd.Parameters.AddWithValue("@P" & Cmd.Parameters.Count, F.Value)
            End If
        Next
        If Trim(cboMetal.Text) <> "" Then
            Cmd.CommandText = Cmd.CommandText & " and isnull(D.MetalCode,'')=@Metal"
            Cmd.Parameters.AddWithValue("@Metal", Trim(Mid(cboMetal.Text, InStr(cboMetal.Text, "`") + 1)))
        End If
        Cmd.CommandText = Cmd.CommandText & " order by D.LotNo,D.IntLineSet"
        Dim Dt As New DataTable
        Da.Fill(Dt)
        With Msf
            .DataSource = Dt
            .Location = New Point(5, 42) : .Size = New Size(990, 480)
            .Visible = True
            .BringToFront()
            .Focus()
        End With
    End Sub
End Class
