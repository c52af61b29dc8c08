' Builds a customer visit report. On load the form fills the metal list. FillData turns the
' checked areas and cities, the chosen branch and the date range into one SQL query, and writes
' its rows into a work table named SKCustVisit plus the node ID. When an estimate server and an
' estimate code are both set, the same query is run a second time against that linked server's
' Sales table and joined with UNION ALL. Activation resizes the form and minimizes the other open
' forms, and closing the form restores the main form's view.
Imports System.Data.OleDb
Partial Public Class FrmCustomerVisitReport
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdChartPrint As System.Windows.Forms.Button

    Dim r As Integer = 0
    ''' <summary>
    ''' Runs on every activation, so the fixed size, key preview and normal state are applied again
    ''' each time the form comes to the front.
    ''' </summary>
    Private Sub FrmCustomerVisitReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes each open form whose Tag is not "mainform" and whose Name differs from this
    ''' form's, so only this report and the main form stay open at full size.
    ''' </summary>
    Private Sub VisibleSep()
        For Each chill As Form In Application.OpenForms
            If Trim(chill.Tag) <> "mainform" And Trim(chill.Name) <> Me.Name Then
                chill.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows MainForm, so the child has a visible
    ''' container.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the main form's picture again and refreshes its view once the report closes.
    ''' </summary>
    Private Sub FrmCustomerVisitReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub FrmCustomerVisitReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' Lists metals whose Active flag is not 'N'; a null flag counts as active. The first metal
        ' is then selected.
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        If CboMetal.Items.Count > 0 Then CboMetal.Text = CboMetal.Items.Item(0)
    End Sub
    ''' <summary>
    ''' Returns True only when the work table query succeeds; any failure returns False.
    ''' </summary>
    Private Function FillData() As Boolean
        FillData = False
        Dim ESTServer As String
        Dim ESTCode As String = ""
        Dim SCons As String = ""
        TCusCode = ""
        ' If item 0 (ALL) is checked, the loop exits at once and TCusCode stays empty, so no area
        ' filter is added. Otherwise each checked entry keeps the text before its backtick,
        ' doubles its single quotes, and adds a quote-wrapped value with a trailing comma; for
        ' example "North`5" gives "'North',".
        For i As Integer = 0 To LstArea.Items.Count - 1
            If LstArea.Items.Item(0).Checked = True Then
                Exit For
            End If
            If LstArea.Items.Item(i).Checked = True Then
                If Trim(Mid(Trim(LstArea.Items.Item(i).Text), 1, 10)) <> "ALL" Then
                    TCusCode = TCusCode + "'" + Replace(Trim(Mid(LstArea.Items.Item(i).Text, 1, InStr(Trim(LstArea.Items.Item(i).Text), "`") - 1)), "'", "''") + "',"
                End If
            End If
        Next i
        ' An empty list adds only a space. Otherwise the trailing comma is removed, so
        ' "'North','South'," becomes " and Area in('North','South') ".
        If Trim(TCusCode) = "" Then
            SCons = SCons + " "
        ElseIf Trim(TCusCode) = "0" Then
            SCons = SCons + " "
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                SCons = SCons + " and Area in(" + Trim(TCusCode) + ") "
            Else
                SCons = SCons + " "
            End If
        End If
        TCusCode = ""
        ' Builds the city filter by the same rules as the area filter and appends it to SCons.
        For i As Integer = 0 To LstCity.Items.Count - 1
            If LstCity.Items.Item(0).Checked = True Then
                Exit For
            End If
            If LstCity.Items.Item(i).Checked = True Then
                If Trim(Mid(Trim(LstCity.Items.Item(i).Text), 1, 10)) <> "ALL" Then
                    TCusCode = TCusCode + "'" + Replace(Trim(Mid(LstCity.Items.Item(i).Text, 1, InStr(Trim(LstCity.Items.Item(i).Text), "`") - 1)), "'", "''") + "',"
                End If
            End If
        Next i
        If Trim(TCusCode) = "" Then
            SCons = SCons + " "
        ElseIf Trim(TCusCode) = "0" Then
            SCons = SCons + " "
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                SCons = SCons + " and City in(" + Trim(TCusCode) + ") "
            Else
                SCons = SCons + " "
            End If
        End If
        ' SELECT INTO creates a new table and fails if that table already exists, so this node's
        ' work table is cleared first.
        SKCLEAR("SKCustVisit" + Trim(Node_ID), RepTranCon)
        ESTServer = ""
        ' The prefix needs both parameters. It is "[server].code", then the last four characters
        ' of TRANDB, then ".Dbo."; for example, TRANDB "TRNX0001" with code "EST" gives
        ' "[srv].EST0001.Dbo.".
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ESTCode = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(ESTCode) <> "" Then
                ESTServer = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & ESTCode
                ESTServer = ESTServer & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Dim BilTyp1I(0 To 100) As String
        Dim Rno As Integer
        Dim r As Integer
        Dim StrQry As String = ""
        Rno = 0
        StrQry = ""
        ' The loop runs once for local Sales only, or twice when an estimate prefix exists.
        If Trim(ESTServer) <> "" Then Rno = 1
        For r = 0 To Rno
            BilTyp1I(r) = ""
            If r = 1 Then BilTyp1I(r) = ESTServer
            If Trim(StrQry) <> "" Then
                StrQry = StrQry + " union all "
            End If

            ' Each customer row has Rno1 0. Issue ('I') rows give weight, amount, tax and total,
            ' with tax split in half into CGST and SGST. Receipt ('R') totals go into Pur/Sale.
            StrQry = StrQry + " select 190 Rno,190 sno,0 Rno1,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,(Select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Cell,convert(varchar,Rdate,103) BillDates,SerNo SalBillNo,Metal,Sum(CASE WHEN RECISS='I' THEN Weight END) Weight,Sum(CASE WHEN RECISS='I' THEN Amount END) Amount,cast((Sum(CASE WHEN RECISS='I' THEN isnull(Tax,0) END)/2) as decimal(15,2)) CGST,cast((Sum(CASE WHEN RECISS='I' THEN isnull(Tax,0) END)/2) as decimal(15,2)) SGST,Sum(CASE WHEN RECISS='I' THEN Tax END) Tax,Sum(CASE WHEN RECISS='I' THEN Total END) Total,"
            StrQry = StrQry + "Sum(CASE WHEN RECISS='R' THEN Total END) [Pur/Sale],(Select sum(case when RecIss='I' then Amount else -Amount end) from OutStanding where isnull(de,'')<>'Y' and CusCode=D.TCusCode) CreditBal,(Select top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.SalesMan) SalManName,(Select top 1 Area from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Area,(Select top 1 City from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) City,(Select top 1 isnull(DoorNo,'') + ' ' + isnull(Add1,'') + ' ' + isnull(Add2,'') + ' ' + isnull(Add3,'')  from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Address, "
            StrQry = StrQry + "RDate,De,BillNo, YearControl,Branch,RefNo,RecIssNo,(Select count(*) from SavMaster where isnull(Closed,'')<>'Y' and isnull(de,'')<>'Y' and CusCode=D.TCusCode) Savings,D.TCusCode "
            ' Only the first SELECT carries INTO, and SQL Server then writes the whole UNION ALL
            ' result into the new table.
            If r = 0 Then
                StrQry = StrQry + " into " & RepTranDB & ".Dbo.SKCustVisit" & Trim(Node_ID)
            End If
            StrQry = StrQry + " from " + BilTyp1I(r) + "Sales D "
            StrQry = StrQry + " where BillType in('SA','SR','PU','EXR','EXP','PUP','PUR')"
            ' The branch number is the text after the backtick in the combo box. A value of zero
            ' or a non-numeric value adds no filter, which keeps all branches.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                StrQry = StrQry + " and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            End If
            ' Dates are sent as dd/MMM/yyyy text, and BETWEEN includes both end dates.
            StrQry = StrQry + " and Rdate Between '" + Format(DtpFrDate.Value, "dd/MMM/yyyy") + "'" + " and '" + Format(DtpToDate.Value, "dd/MMM/yyyy") + "' and isnull(de,'')<>'Y' "
            ' SCons holds only spaces when no area or city is chosen, so the trimmed test skips
            ' the customer subquery.
            If Trim(SCons) <> "" Then
                StrQry = StrQry + " and isnull(TCusCode,0) in (select CusCode from " & MAINDB & ".Dbo.Customer where isnull(CusName,'')<>'' " + SCons + ") "
            End If
            StrQry = StrQry + " group by TCusCode,RDate,Metal,De,RecIssNo,BillNo,YearControl,Branch,SerNo,RefNo,D.TCusCode,D.SalesMan"
            ' Adds product rows with Rno1 1 for issue lines that have a SubCode. UNION ALL takes
            ' its column names from the first SELECT, so the product name and short name land in
            ' the CusName and Cell columns, and the customer-only columns are null.
            If ChkProductWise.Checked = True Then
                StrQry = StrQry + " union all select 190 Rno,190 sno,1 Rno1,(select top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) ProductName,(select top 1 SubShName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SHName,convert(varchar,Rdate,103) BillDates,SerNo SalBillNo,Metal,Sum(CASE WHEN RECISS='I' THEN Weight END) Weight,Sum(CASE WHEN RECISS='I' THEN Amount END) Amount,cast((Sum(CASE WHEN RECISS='I' THEN isnull(Tax,0) END)/2) as decimal(15,2)) CGST,cast((Sum(CASE WHEN RECISS='I' THEN isnull(Tax,0) END)/2) as decimal(15,2)) SGST,Sum(CASE WHEN RECISS='I' THEN Tax END) Tax,Sum(CASE WHEN RECISS='I' THEN Total END) Total,"
                StrQry = StrQry + "Sum(CASE WHEN RECISS='R' THEN Total END) [Pur/Sale],Null CreditBal,Null SalesMan,Null Area,Null City,Null Address,"
                StrQry = StrQry + "RDate,De,BillNo, YearControl,Branch,RefNo,RecIssNo,Null Savings,D.TCusCode from " + BilTyp1I(r) + "Sales D "
                StrQry = StrQry + " where BillType in('SA','SR','PU','EXR','EXP','PUP','PUR') and isnull(SubCode,0)<>0  and isnull(RecIss,'')='I' "
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    StrQry = StrQry + " and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
                StrQry = StrQry + " and Rdate Between '" + Format(DtpFrDate.Value, "dd/MMM/yyyy") + "'" + " and '" + Format(DtpToDate.Value, "dd/MMM/yyyy") + "' and isnull(de,'')<>'Y' "
                If Trim(SCons) <> "" Then
                    StrQry = StrQry + " and isnull(TCusCode,0) in (select CusCode from " & MAINDB & ".Dbo.Customer where isnull(CusName,'')<>'' " + SCons + ") "
                End If
                StrQry = StrQry + " group by TCusCode,RDate,Metal,De,RecIssNo,BillNo,YearControl,Branch,SerNo,RefNo,D.TCusCode,D.SubCode,D.Rno"
            End If
        Next r

        ' The query runs on TranCon. If it fails, a message is shown and the function returns
        ' False.
        If Not SKCREATE(StrQry, TranCon) Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Smith")
            Exit Function
        End If
        FillData = True
    End Function

End Class
