' Lets the user browse dealer purchase entries saved through this form and locks some entry fields
' against typing. The save button runs Calc and then SAVE. The view button switches from Frame1 to
' FrameView and runs the view query. cmdViewV_Click copies matching DPurchase rows into a table in
' RepTranDB named after Node_ID. It then reads that table back with a totals row appended and
' binds the result to MsfView. The party filter expects CmbPartyv items in the "name`code" form
' that F1 loads.
Imports System.Data.SqlClient
Partial Public Class FrmDeaPurchase
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdViewV As System.Windows.Forms.Button

#Region "Event"

#Region "ButtonEvent"
    ''' <summary>
    ''' Calls the report button's handler directly, so the grid is filled as soon as the panel is
    ''' shown.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Frame1.Visible = False
        FrameView.Visible = True
        Call cmdViewV_Click(cmdViewV, e)
    End Sub
#End Region
#Region "KeyPressEvent"
#Region "TransType"
    ''' <summary>
    ''' Marking both KeyDown and KeyPress handled blocks keyboard changes to the combo. The same
    ''' pair is used for CboRecIss and TxtRecIssNo.
    ''' </summary>
    Private Sub CboTrantype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTrantype.KeyDown
        e.Handled = True
    End Sub
    Private Sub CboTrantype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboTrantype.KeyPress
        e.Handled = True
    End Sub
    Private Sub CboTrantype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTrantype.SelectedIndexChanged
    End Sub
#End Region
#Region "RecIssueType"
    Private Sub CboRecIss_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRecIss.KeyDown
        e.Handled = True
    End Sub
    Private Sub CboRecIss_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboRecIss.KeyPress
        e.Handled = True
    End Sub
    Private Sub CboRecIss_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboRecIss.SelectedIndexChanged

    End Sub
#End Region
#Region "Receipt/Issue No"
    Private Sub TxtRecIssNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRecIssNo.KeyDown
        e.Handled = True
    End Sub
    Private Sub TxtRecIssNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRecIssNo.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtRecIssNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRecIssNo.TextChanged

    End Sub
#End Region
#Region "Save Click"
    ''' <summary>
    ''' Calc runs before SAVE, so the values it works out are in place when saving.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim IntFlag As Integer = 0
        Call Calc()
        Call SAVE()
    End Sub
#End Region
#Region "Exit Click"
    ''' <summary>
    ''' Minimizes the form rather than closing it, so its state is kept, and then calls
    ''' MainForm.ViewSet.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
#End Region
#End Region
#Region "ReportView"
#Region "Exit Click"
    ''' <summary>
    ''' Goes back from the report panel to the entry panel, reversing cmdView_Click.
    ''' </summary>
    Private Sub cmdExitV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExitV.Click
        Frame1.Visible = True
        FrameView.Visible = False
    End Sub
#End Region
#Region "PartyName"
    Private Sub CmbPartyv_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyv.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CmbPartyv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbPartyv.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim CBO As ComboBox = CmbPartyv
            CBO.Items.Clear()
            MainForm.StrSql = New SqlClient.SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') in ('SMITH','VENDOR') Order By B.CusName", TranCon)
            ' SqlConnection.Open throws on a connection that is already open, so it is closed
            ' first.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            R = 0
            Do While MainForm.RSS.Read <> False
                ' Each item is "name`code", and the view filter later splits it at the backtick. A
                ' row with a blank name adds an empty item.
                CBO.Items.Add(IIf(Trim(MainForm.RSS!CusName & "") = "", "", Trim(MainForm.RSS!CusName & "") & "`" & IIf(MainForm.RSS!CusCode & "" = "", "", MainForm.RSS!CusCode & "")))
                R = R + 1
            Loop
            ' R counts the rows read. With at least one, the first supplier is preselected; with
            ' none, only a message is shown.
            If R > 0 Then CBO.Text = CBO.Items(0) : CBO.Focus() Else MsgBox("SUPPLIER Name Empty")
            CBO = Nothing
        End If
    End Sub
    Private Sub CmbPartyv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPartyv.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CmbPartyv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPartyv.SelectedIndexChanged
    End Sub
#End Region
#Region "Dates"
#Region "DtpFrDate"
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter moves through the filters in order: party, from date, to date, then the View
        ' button.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub
#End Region
#Region "DtpToDate"
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then cmdViewV.Focus()
    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub
#End Region
#End Region
#Region "View"
    ''' <summary>
    ''' Runs the report in two passes through TranCon. A SELECT INTO fills the per-node table, and a
    ''' second query reads it back for the grid.
    ''' </summary>
    Private Sub cmdViewV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewV.Click
        Dim CON As SqlConnection
        Dim CMD As SqlDataAdapter
        Dim SKDS As DataSet

        Dim Ac_Transfer_Code As Double
        Ac_Transfer_Code = Val(SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))

        CON = New SqlConnection
        If CON.State <> ConnectionState.Closed Then CON.Close()
        CON.ConnectionString = MainStr
        CON.Open()
        ' SELECT INTO fails if its target table already exists. This call on the same table name
        ' runs before the table is created.
        Call SKCLEAR("SKDeaPur" & Node_ID, RepTranCon)
        Dim sSql As String
        Dim iRet As Integer
        sSql = ""
        ' Copies undeleted rows of flag 'D' into the per-node table. Subqueries pick up the
        ' product and operator names, and dates are stored as dd/mm/yyyy text. Each copied row
        ' gets Sno 1.
        sSql = "Select InvoiceNo,CONVERT(VARCHAR(10), InvDate, 103) InvDate,CONVERT(VARCHAR(10), RDATE, 103) RDATE1,C.CusName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,Metal,Pieces,Weight,NetWeight,Purity Touch,PureWeight,Rate,Amount,RecIss,RecIssNo,RefNo,Remarks,(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) UserName,BillDate,BillNo,ChqNo,Chqdate,YearControl,D.ProjectCode,D.Branch,IssBranch,Node_ID,RecIssType,D.De,D.Cuscode,REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,RDate,IntLineSet,1 Sno " & _
                    " into " & RepTranDB & ".Dbo.SKDeaPur" & Node_ID & " from DPurchase d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where isnull(d.de,'')<>'Y' " & _
                     " and d.flag in('D') "

        sSql = sSql & " and isnull(EntryPoint,'') in('DEAPURCHASE') "

        ' The range is passed as text in day/abbreviated-month/year form, and BETWEEN includes
        ' both end dates.
        sSql = sSql & " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "


        ' Takes the text after the backtick as the customer code. For "ABC`123", InStr gives 4,
        ' Mid from 5 gives "123", and the filter becomes CusCode=123. Text without a backtick
        ' makes InStr return 0, so Mid takes the whole name, Val gives 0, and no customer filter
        ' is added.
        If Val(Trim(Mid(CmbPartyv.Text, InStr(Trim(CmbPartyv.Text), "`") + 1))) > 0 Then sSql = sSql & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(CmbPartyv.Text, InStr(Trim(CmbPartyv.Text), "`") + 1)))
        Call SKCREATE(sSql, TranCon)

        ' Dates falls back to the receipt date when there is no invoice date. BillNos falls back
        ' to the receipt/issue number when there is no invoice number.
        sSql = "select (Case when isnull(InvDate,'')<>'' then InvDate else RDate1 end) Dates,(Case when isnull(InvoiceNo,'')<>'' then InvoiceNo else cast(RecIssNo as varchar(100)) end) BillNos," & _
                 "CusName,SubProName,Metal,Pieces,Weight,NetWeight,Touch,PureWeight,Rate,Amount,RecIss,RecIssno,RefNo,Remarks,UserName,BillDate,BillNo,ChqNo,ChqDate,Yearcontrol,ProjectCode,Branch,IssBranch,Node_ID,RecIssType,DE,CusCode,ReDate,RDate,Intlineset,Sno"
        ' Rno is 0 on detail rows and 1 on the totals row. Because Rno is sorted first, the TOTAL
        ' line always comes last.
        sSql = sSql & ",0 Rno"
        sSql = sSql & " from " & RepTranDB & ".Dbo.SKDeaPur" & Node_ID & " "
        sSql = sSql & " union all "
        ' The column names of a UNION come from its first SELECT. This row only has to match the
        ' column count and order, and only the quantity and amount columns are summed.
        sSql = sSql & " select Null RDate1,Null BillNo,'TOTAL' CusName,Null SubProName,Null Metal," & _
                   "sum(Pieces) Pieces,sum(Weight) Weight,sum(NetWeight) NetWeight,Null Touch,sum(PureWeight) PureWeight,Null Rate,sum(Amount) Amount,Null RecIss,Null RecIssno,Null RefNo,Null Remarks,Null UserName,Null BillDate,Null BillNo,Null ChqNo,Null ChqDate,Null Yearcontrol,Null ProjectCode,Null Branch,Null IssBranch,Null Node_ID,Null RecIssType,Null DE,Null CusCode,Null ReDate,Null RDate,Null Intlineset,Null Sno,1 Rno"
        sSql = sSql & " from " & RepTranDB & ".Dbo.SKDeaPur" & Node_ID & " "
        ' Sorting by the datetime RDate instead of the text dates keeps the rows in date order.
        sSql = sSql & " order by Rno,RDate,BillNos,CusCode,Sno,YearControl,RefNo,RecIssNo"
        CMD = New SqlClient.SqlDataAdapter(sSql, TranCon)
        SKDS = New DataSet
        CMD.Fill(SKDS, "SKDeaPur" & Node_ID)
        With MsfView
            .DataSource = Nothing
            .Width = 1025
            .Height = 530
            .Top = 90
            .Left = 0
            .Visible = True
            .DataSource = SKDS.Tables("SKDeaPur" & Node_ID)
            .Refresh()
            ' Columns are sized and hidden by position, so any change to the select list order
            ' changes which columns show here.
            .Cols(0).Width = 80
            .Cols(1).Width = 75
            .Cols(2).Width = 250
            .Cols(4).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            ' Hides every column from index 17 to the last.
            For iRet = 17 To .Cols.Count - 1
                .Cols(iRet).Visible = False
            Next
            .Focus()
        End With
        CON.Close()
    End Sub
#End Region
#End Region

#End Region
End Class
