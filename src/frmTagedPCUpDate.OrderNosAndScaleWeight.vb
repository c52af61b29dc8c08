' Serves a jewel-order weight-entry form. OrderNos fills the MsfOrder grid with open orders for
' the sub-product picked in CboSubProName. The key handlers move focus from gross weight to less
' weight to net weight, formatting each value to three decimals. Pressing F1 in the gross-weight
' box runs WtConFig, which opens SKSerialPort, waits, reads the buffer through FillWeight and
' parses a weight from the scale text. The parsed format and the port settings both depend on
' compcode.
#Region "Imports"
Imports OBVITO.ClsMain.Temp
Imports OBVITO.ClsMain
Imports System.Data.SqlClient
Imports System.Math
Imports OBVITO.ClsMain.SKCmd
Imports System.Threading

#End Region

Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

#Region "GridShow Related Function"

    '---------- Shows the all Record of System
    Private Sub OrderNos(ByVal StrDB As String)

        ' A blank StrDB falls back to TRANDB. Otherwise four characters from position 6 of TRANDB
        ' are appended, e.g. "XYZ" with TRANDB "ABCDEFGHIJ" gives "XYZFGHI".
        If Trim(StrDB) = "" Then
            StrDB = TRANDB
        Else
            StrDB = StrDB & Mid(TRANDB, 6, 4)
        End If

        With MsfOrder
            .Top = 204
            .Width = 910
            .Height = 320
            .Left = 91
            ' Placement is reset on every call, but the query runs only when the grid is hidden.
            ' Calling this again while the grid is shown does not refresh it.
            If .Visible = True Then Exit Sub
            .Visible = True
            Dim cn As SqlConnection : Dim da As SqlDataAdapter : Dim ds As DataSet
            cn = New SqlConnection
            cn.ConnectionString = TranStr
            Dim strSqlQuery As String = ""
            ' Column order in this SELECT fixes the grid column indexes used below, so adding or
            ' moving a field shifts every width and visibility setting.
            strSqlQuery = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) OrderDate,OrderNo,RecIssno BillNo,StoneLine,(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description,SubCode,Pieces,Weight,LessWeight DustWt,NetWeight,Remarks Work,convert(varchar,SDueDate,103) DueDates,SDueDate,(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category,Metal,Procode,RefNo,YearControl,Branch,RDate From " & StrDB & ".Dbo.JewelOrder D "
            ' Only JO-numbered orders that are not flagged de='Y' and have no SRDate are listed.
            ' For the listed company codes the SIDate filter is dropped. SubCode is the Val of the
            ' combo text after the backtick; with no backtick the whole text goes to Val.
            strSqlQuery = strSqlQuery & " where isnull(OrderNo,'') Like 'JO%' and  isnull(de,'')<>'Y' and isnull(SRDate,'')='' " & IIf(UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7", "", " and isnull(SIDate,'')<>'' ") & " and SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            strSqlQuery = strSqlQuery & " order by RDate,RecIssNo"
            da = New SqlDataAdapter(strSqlQuery, cn)
            ds = New DataSet
            ' The table name carries Node_ID, and the grid binds to that same name on the next
            ' line.
            da.Fill(ds, "SKOrdProduct" & Node_ID)
            .DataSource = Nothing
            .DataSource = ds.Tables("SKOrdProduct" & Node_ID)
            ' Columns 0–14 are the shown or sized ones, up to DueDates. Index 15 (SDueDate) onward
            ' is hidden in the loop below.
            .Cols(0).Width = 40
            .Cols(1).Visible = False
            .Cols(2).Width = 75
            .Cols(3).Visible = False
            .Cols(4).Width = 100
            .Cols(5).Visible = False
            .Cols(6).Width = 75
            .Cols(7).Width = 250
            .Cols(8).Visible = False
            .Cols(9).Width = 75
            .Cols(10).Width = 75
            .Cols(11).Width = 75
            .Cols(12).Width = 75
            .Cols(13).Width = 200
            .Cols(14).Width = 75
            .Refresh()
            Dim i As Integer = 0
            For i = 15 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next
            ' Row 0 is the header, so serial numbers start at 1 on the first data row.
            For i = 1 To .Rows.Count - 1
                .Item(i, 0) = i
            Next
            .Focus()
        End With
    End Sub

#End Region

#Region "Weight Fetch Related Function"

#Region "Rate Id And Order No"

    '--------- When the Textbox gets focus its Backcolor is set
    Private Sub TxtRateId_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Enter
        ' Highlights the box while it has focus.
        BackColorSk(sender, 1)
    End Sub

    '--------- When KeyPress Next Field is Focus
    Private Sub TxtRateId_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtRateId.KeyDown
        ' Enter moves on to the order/repair number box.
        If e.KeyCode = Keys.Enter Then
            TxtOrdRepNo.Focus()
        End If
    End Sub

#End Region

#Region "Gross Weight"

    Private Sub TxtGrsWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Enter
        BackColorSk(sender, 1)
    End Sub

    '-------- Checking Enter Value is Numeric & Validation
    Private Sub TxtGrsWt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtGrsWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero gross weight asks for confirmation only when no rate id is entered either.
            ' Answering No keeps the cursor here; otherwise the box is blanked.
            If Val(TxtGrsWt.Text) = 0 Then
                If Val(TxtRateId.Text) = 0 Then
                    If MsgBox("Weight Zero Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Example") = MsgBoxResult.No Then
                        TxtGrsWt.Focus() : Exit Sub
                    End If
                End If
                TxtGrsWt.Text = ""
            Else
                ' Rounds to three decimals, e.g. 12.3456 becomes 12.346.
                TxtGrsWt.Text = Format(Val(Format(Val(TxtGrsWt.Text), "0.000")), "0.000")
            End If
            TxtLessWt.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 replaces the typed value with the scale reading, which is 0 when the port cannot
            ' be opened.
            TxtGrsWt.Text = WtConFig()
        End If
    End Sub

#End Region

#Region "Less Weight"

    ''' <summary>
    ''' Returns 0 unless a weight is parsed from the serial text.
    ''' </summary>
    Private Function WtConFig() As Double
        WtConFig = 0
        Try


            With Me.SKSerialPort
                ' Port name and line settings are applied only while the port is closed, since
                ' they are set just before Open.
                If .IsOpen = False Then
                    .PortName = TxtPort.Text

                    If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Then
                        .BaudRate = 9600       'baud rate
                        .DataBits = 8          ' data bits
                        .Parity = IO.Ports.Parity.None     ' parity bits
                        .StopBits = IO.Ports.StopBits.One  ' stop bits
                        .Encoding = System.Text.Encoding.ASCII
                    Else
                        .BaudRate = 2400       'baud rate
                        .Encoding = System.Text.Encoding.ASCII
                    End If

                    .Open()
                End If
            End With

        Catch ex As Exception

            ' Any failure while configuring or opening the port leaves the result at 0.
            Exit Function

        End Try

        Dim SWatch As Stopwatch = System.Diagnostics.Stopwatch.StartNew

        ' The 500 ms pause gives the scale time to fill the receive buffer before ReadExisting.
        System.Threading.Thread.Sleep(500)
        SWatch.Stop()
        Dim SKWtFill As String = ""
        SKWtFill = FillWeight()
        TxtResultWtMachine.Text = SKWtFill
        ' Scans from the last character back. Whenever a G is found and the marker is present, the
        ' number between the marker and the G is parsed.
        Dim i As Integer = Len(TxtResultWtMachine.Text)
        Do While i >= 1
            If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Then
                If UCase(Mid(TxtResultWtMachine.Text, i, 1)) = "G" And InStr(TxtResultWtMachine.Text, "S S") > 0 Then
                    ' The number starts three characters after "S S". Val stops at the first
                    ' non-numeric character, e.g. "S S12.345G" yields 12.345.
                    WtConFig = Format(Val(Mid(Trim(TxtResultWtMachine.Text), InStr(Trim(TxtResultWtMachine.Text), "S S") + 3, InStr(UCase(Trim(TxtResultWtMachine.Text)), "G") - 2)), "0.000")
                End If
            Else
                If UCase(Mid(TxtResultWtMachine.Text, i, 1)) = "G" And InStr(TxtResultWtMachine.Text, "+") > 0 Then
                    ' The number starts after "+", e.g. "+12.345G": start 2, length 8−2=6, giving
                    ' "12.345".
                    WtConFig = Format(Val(Mid(TxtResultWtMachine.Text, InStr(TxtResultWtMachine.Text, "+") + 1, InStr(UCase(TxtResultWtMachine.Text), "G") - 2)), "0.000")
                End If
            End If
            i = i - 1
        Loop
        ' The port is closed after each reading, so the next F1 reopens and reconfigures it.
        If SKSerialPort.IsOpen = True Then SKSerialPort.Close()
    End Function

    '------------Display weight function
    Private Function FillWeight() As String
        ' A buffer shorter than 13 characters returns "0", which parses to no weight.
        FillWeight = 0
        TxtDetails.Text = "" 'value is taken from serial buffer
        With SKSerialPort
            ' Reads whatever bytes are waiting, without blocking.
            TxtDetails.AppendText(SKSerialPort.ReadExisting)
            If Len(TxtDetails.Text) >= 13 Then
                FillWeight = TxtDetails.Text
            End If
        End With
    End Function

    Private Sub TxtLessWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.Enter
        BackColorSk(sender, 1)
    End Sub

    '-------- Checking Enter Value is Numeric & Validation
    Private Sub TxtLessWt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtLessWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero less weight is left blank rather than "0.000".
            If Val(TxtLessWt.Text) = 0 Then
                TxtLessWt.Text = ""
            Else
                TxtLessWt.Text = Format(Val(Format(Val(TxtLessWt.Text), "0.000")), "0.000")
            End If
            ' Net is gross minus less, e.g. 10.500 − 0.250 = 10.250. It is recalculated only when
            ' Enter is pressed here.
            TxtNetWt.Text = Format(Val(Format(Val(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text)), "0.000")), "0.000")
            TxtNetWt.Focus()
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape skips net weight and goes straight to the sale-rate box.
            TxtSalRate.Focus()
        End If
    End Sub
#End Region

#Region "Net Weight"

    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        ' Same focus highlight as the other weight boxes.
        BackColorSk(sender, 1)
    End Sub

#End Region
#End Region

End Class
