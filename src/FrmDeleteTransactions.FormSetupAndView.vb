Imports System.Data.SqlClient
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    Dim r As Int32 = 0
    Private Sub FrmDeleteTransactions_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Me.Height = 650 : Me.Width = 1250 : KeyPreview = True
        Me.WindowState = FormWindowState.Normal : VisibleSep()
    End Sub
    Private Sub VisibleSep()
        For Each fm As Form In System.Windows.Forms.Application.OpenForms
            ' Runs on every activation, so each time this form comes to the front every other open
            ' form is minimized except the one tagged "mainform" and this form itself, matched by
            ' name.
            If Trim(fm.Tag) <> "mainform" And Trim(fm.Name) <> Me.Name Then fm.WindowState = FormWindowState.Minimized
        Next
    End Sub
    Sub New()
        InitializeComponent() : Me.MdiParent = MainForm : MainForm.Show()
    End Sub
    Dim TmpTranCon As New SqlConnection
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    Private Sub FrmDeleteTransactions_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing this form makes MainForm.Picture1 visible again and calls ViewSet, reversing
        ' what activation hid.
        MainForm.Picture1.Visible = True : MainForm.ViewSet()
    End Sub
    Private Sub FrmDeleteTransactions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 650
        KeyPreview = True : emp()
        conset.StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' The server's date is formatted as text and converted back into a date, so both pickers
        ' start on the server's day rather than the workstation's.
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
    End Sub
    Private Sub emp()
        ' If the DEFAULTBRANCHCODE parameter is 0, all active branches are listed by name.
        ' Otherwise the query tags the default branch with Rno 1 and every other branch with Rno
        ' 2, and orders by Rno so the default branch comes first.
        CboBranch = OBVITO.conset.FillComboBox(CboBranch, IIf(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
    End Sub
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdView.Click
        ' The branch code is the text after the backtick. For "City`12", InStr returns 5, Mid
        ' starts at 6, and Val gives 12. With no backtick InStr returns 0 and the whole text is
        ' parsed. A code of 0 or below stops the view.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then
            MsgBox("Invalid Branch", MsgBoxStyle.OkOnly) : Exit Sub
        End If
        Dim SerServer As String
        Dim ContCode As String = "", CompCode As String = "", ServerName As String = "", SerSQlCon As String = ""
        Dim rs As SqlDataReader
        Dim TranCon As SqlConnection
        rs = conset.SKDATA("Select * from .dbo.Branch with (nolock) where BranchCode=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), conset.MainCon)
        If rs.Read Then
            CompCode = Trim(rs("CompCode") & "") : ServerName = Trim(rs("ServerName") & "")
        End If
        ' The branch row supplies the company code and server used to reach its transaction
        ' database. If there is no row or the company code is blank, nothing is queried.
        If Trim(CompCode) = "" Then
            MsgBox("Transaction DataBase Not Found", MsgBoxStyle.OkOnly) : Exit Sub
        End If
        ' Customers are looked up in the company code plus "MAIN". The transaction database name
        ' is the company code plus characters 6 to 9 of conset.TRANDB.
        ContCode = CompCode & "MAIN" : CompCode = CompCode & Mid(Trim(conset.TRANDB), 6, 4)
        SerSQlCon = "" : SerSQlCon = conset.TmpStrConnectionString
        ' The template connection string is redirected by swapping the "=!=" server marker for the
        ' branch's server, then the main database name for the transaction database.
        SerSQlCon = Replace(SerSQlCon, "=!=" & Trim(conset.server), ServerName)
        SerSQlCon = Replace(SerSQlCon, Trim(conset.MAINDB), Trim(CompCode))
        TranCon = New SqlConnection : TranCon.ConnectionString = SerSQlCon : TranCon.Open()
        With Msf
            SerServer = "select convert(varchar,Rdate,103) BillDates,(Select Top 1 CusName From " & ContCode & ".Dbo.Customer where CusCode=D.TCusCode) CusName,TCusCode,RecIssNo,"
            ' The radio button picks gross Weight or NetWeight. Issues (RECISS 'I') are summed as
            ' sales and receipts ('R') as purchases.
            SerServer = SerServer & "Metal,Sum(CASE WHEN RECISS='I' THEN " & IIf(RadioGrsWt.Checked = True, "Weight", "NetWeight") & " END) Sal_Wt,Sum(CASE WHEN RECISS='I' THEN Total END) Sales,Sum(CASE WHEN RECISS='R' THEN " & IIf(RadioGrsWt.Checked = True, "Weight", "NetWeight") & " END) Pur_Wt,Sum(CASE WHEN RECISS='R' THEN Total END) Purchase,"
            ' Each payment column sums the collection rows for the same bill, reference and
            ' RecIssNo that are not flagged de='Y'. Issues count as positive and everything else
            ' as negative. Flag C is cash, CR credit, CH chit, R card, and Q or O cheque.
            SerServer = SerServer & "(select sum(case when flag='C' then (case when RecIss='I' then Amount else -Amount end) end) from "
            SerServer = SerServer & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Cash,"
            SerServer = SerServer & "(select sum(case when flag='CR' then (case when RecIss='I' then Amount else -Amount end) end) from "
            SerServer = SerServer & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Credit,"
            SerServer = SerServer & "(select sum(case when flag='CH' then (case when RecIss='I' then Amount else -Amount end) end) from "
            SerServer = SerServer & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Chit,"
            SerServer = SerServer & "(select sum(case when flag='R' then (case when RecIss='I' then Amount else -Amount end) end) from "
            SerServer = SerServer & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Card,"
            SerServer = SerServer & "(select sum(case when flag in('Q','O') then (case when RecIss='I' then Amount else -Amount end) end) from "
            SerServer = SerServer & "collection where ISNULL(de,'')<>'Y' and BillNo=D.BillNo and RefNo=D.RefNo and RecIssNo=D.RecIssNo) Cheque,"
            SerServer = SerServer & " RDate,De,BillNo,YearControl,Branch,RefNo,SerNo SalBillNo,"
            SerServer = SerServer & "' ' Allow"
            SerServer = SerServer & " from Sales D "
            ' DefaultButton2 makes No the default answer. Only Yes adds order deliveries (BillType
            ' 'OD') to the bill types.
            If MsgBox("With Order Delivery", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Raman") = vbYes Then
                SerServer = SerServer & " where BillType in('SA','SR','PU','EXR','EXP','PUP','PUR','OD') "
            Else
                SerServer = SerServer & " where BillType in('SA','SR','PU','EXR','EXP','PUP','PUR') "
            End If
            SerServer = SerServer & " and isnull(EntryPoint,'') not in('ORDER BOOKING') "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then SerServer = SerServer & " and isnull(Metal,'') ='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            SerServer = SerServer & " and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            ' Dates are written as dd/MMM/yyyy text inside the SQL, and rows already marked de='Y'
            ' are left out.
            SerServer = SerServer & " and Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
            SerServer = SerServer & " group by TCusCode,RDate,Metal,De,RecIssNo,BillNo,YearControl,Branch,SerNo,RefNo"
            SerServer = SerServer & " order by RDate,RecIssNo"
            Dim rsServ As New SqlDataAdapter(SerServer, TranCon)
            ' The table name carries conset.Node_ID. The grid source is cleared before the new
            ' table is bound.
            Dim DS As New DataSet : rsServ.Fill(DS, "SKSalDel" & conset.Node_ID) : .DataSource = Nothing
            ' The DataSet holds the rows without the connection, so the connection is closed
            ' before binding.
            TranCon.Close() : TranCon.Dispose()
            .DataSource = DS.Tables("SKSalDel" & conset.Node_ID) : .Refresh() : .Cols(0).Width = 75 : .Cols(1).Width = 200
            ' Column indexes follow the SELECT order: 2 is TCusCode, 14 to 19 are RDate, De,
            ' BillNo, YearControl, Branch and RefNo, which stay hidden, and 20 and 21 are
            ' SalBillNo and Allow.
            .Cols(2).Visible = False : .Cols(3).Width = 60 : .Cols(4).Width = 40 : .Cols(5).Width = 60 : .Cols(6).Width = 90 : .Cols(7).Width = 60 : .Cols(8).Width = 90
            .Cols(9).Width = 90 : .Cols(10).Width = 85 : .Cols(11).Width = 85 : .Cols(12).Width = 85 : .Cols(13).Width = 85
            .Cols(14).Visible = False : .Cols(15).Visible = False : .Cols(16).Visible = False : .Cols(17).Visible = False
            .Cols(18).Visible = False : .Cols(19).Visible = False : .Cols(20).Width = 60 : .Cols(21).Width = 40
            calc()
        End With
    End Sub
End Class
