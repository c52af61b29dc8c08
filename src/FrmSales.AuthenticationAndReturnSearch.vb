' Handles discount authorisation for a sale and a sales-return search on the sales form.
' Authentication files a discount request in the Authentication table and polls it. When an
' approver has accepted it, the approver's name and code go into AuthenticationShName and
' AuthenticationStaffCode, and AuthenticationTF is set. The return-search handlers move focus from
' the from-date to the to-date, the product combo, the bill number and the search button. Pressing
' F1 in the bill-number box queries the Sales table of a server and database typed by the user and
' fills MsfSRDetails.
#Region "Imports"
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.Management
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
#End Region

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

#Region "Discount Authentication"
    ''' <summary>
    ''' Each query matches a request on the same key: bill date, details text, node, user name and
    ''' code, the value to two decimals, bill, year control and branch. A changed discount or
    ''' message therefore counts as a new request. A rejected row is never marked adjusted here, so
    ''' calls with identical details keep ending at the rejection message.
    ''' </summary>
    Private Sub Authentication(ByVal AlertMsg As String, ByVal SendMessages As String, ByVal TotDisVal As Double, ByVal RequestTo As Double, ByVal StrBillNo As String, ByVal YearControl As String, ByVal Branch As Integer)
        ' The outputs are cleared only once per call. The retry jump to Re_Chk comes after this,
        ' so a retry does not reset them again.
        AuthenticationShName = ""
        AuthenticationStaffCode = 0
        ' Quotes are doubled because every value below is spliced into SQL text.
        Dim SqlMessages As String = Replace(Trim(SendMessages), "'", "''")
        Dim SqlNodeID As String = Replace(Trim(Node_ID), "'", "''")
        Dim SqlUserName As String = Replace(Trim(frmSKSUNMAIN.LBLUSERNAME.Text), "'", "''")
        Dim SqlBillNo As String = Replace(Trim(StrBillNo), "'", "''")
        Dim SqlYearControl As String = Replace(Trim(YearControl), "'", "''")
Re_Chk:
        Dim ssql As String
        Dim SqlConn As SqlClient.SqlDataReader
        ' This runs first so that a rejection stops the call before any new request is filed.
        ssql = "select * From Authentication with (nolock) where InsertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and Details='" & SqlMessages & "' and  Node_ID='" & SqlNodeID & "' and AgentName='" & SqlUserName & "' and Oper_Code=" & Val(frmSKSUNMAIN.lblusercode.Text) & " and isnull(AcceptYN,'')='R' and isnull(Adjt,'')<>'Y' and ModuleName='SALES' and RequestType='DISCOUNT AUTHENTICATION' and RequestValue=" & Format(Val(TotDisVal), "0.00") & " and isnull(BillNo,'')='" & SqlBillNo & "' and isnull(YearControl,'')='" & SqlYearControl & "' and isnull(Branch,0)=" & Val(Branch)
        SqlConn = SKDATA(ssql, BackCon)
        If SqlConn.Read = True Then
            MsgBox("Your Authentication Rejected." & vbCrLf & "Kindly ReGenerate Authentication.", MsgBoxStyle.Critical, "M.Rajan")
        Else
            ' A row that is pending (empty AcceptYN) or already accepted counts as an existing
            ' request. Because of this, each retry polls the same row instead of inserting
            ' duplicates.
            ssql = "select * From Authentication with (nolock) where InsertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and Details='" & SqlMessages & "' and  Node_ID='" & SqlNodeID & "' and AgentName='" & SqlUserName & "' and Oper_Code=" & Val(frmSKSUNMAIN.lblusercode.Text) & " and isnull(AcceptYN,'') in('Y','') and isnull(Adjt,'')<>'Y' and ModuleName='SALES' and RequestType='DISCOUNT AUTHENTICATION' and RequestValue=" & Format(Val(TotDisVal), "0.00") & " and isnull(BillNo,'')='" & SqlBillNo & "' and isnull(YearControl,'')='" & SqlYearControl & "' and isnull(Branch,0)=" & Val(Branch)
            SqlConn = SKDATA(ssql, BackCon)
            If SqlConn.Read = True Then
            Else
                ' Insert time is built from unpadded parts, so 9:05:03 is stored as "9:5:3". The
                ' value is formatted like the lookups, for example 12.5 becomes 12.50, so the
                ' polling queries find this row again.
                ssql = "Insert into Authentication (InsertDate,InsertTime,Node_ID,AgentName,Oper_Code,Details,RequestTo,ModuleName,RequestType,RequestValue,BillNo,YearControl,Branch) values('" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & SqlNodeID & "','" & SqlUserName & "'," & Val(frmSKSUNMAIN.lblusercode.Text) & ",'" & SqlMessages & "'," & RequestTo & ",'SALES','DISCOUNT AUTHENTICATION'," & Format(Val(TotDisVal), "0.00") & ",'" & SqlBillNo & "','" & SqlYearControl & "'," & Val(Branch) & ")"
                If SKCREATE(ssql, BackCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Rajan")
                    ' If the insert fails, the call returns with the outputs still empty and
                    ' AuthenticationTF unchanged.
                    Exit Sub
                End If
            End If
            ' The subselects pull the accepting operator's short and full names from the Operator
            ' table in MAINDB, using AcceptOper_Code.
            ssql = "select (Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=D.AcceptOper_Code) Oper_ShName,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=D.AcceptOper_Code) OperName,* From Authentication D with (nolock) where InsertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and Details='" & SqlMessages & "' and  Node_ID='" & SqlNodeID & "' and AgentName='" & SqlUserName & "' and Oper_Code=" & Val(frmSKSUNMAIN.lblusercode.Text) & " and isnull(AcceptYN,'')='Y' and isnull(Adjt,'')<>'Y' and ModuleName='SALES' and RequestType='DISCOUNT AUTHENTICATION' and RequestValue=" & Format(Val(TotDisVal), "0.00") & " and isnull(BillNo,'')='" & SqlBillNo & "' and isnull(YearControl,'')='" & SqlYearControl & "' and isnull(Branch,0)=" & Val(Branch)
            SqlConn = SKDATA(ssql, BackCon)
            If SqlConn.Read Then
                ' A reject reason, if present, is appended after a dash. For example, name ABC
                ' with reason LIMIT gives "ABC-LIMIT".
                AuthenticationShName = Trim(SqlConn("OperName") & "") & IIf(Trim(SqlConn("RejectReason") & "") = "", "", "-" & Trim(SqlConn("RejectReason") & ""))
                AuthenticationStaffCode = Val(Trim(SqlConn("AcceptOper_Code") & ""))
                ' Marking the accepted row Adjt='Y' consumes it. Every lookup excludes adjusted
                ' rows, so one approval cannot authorise a second call.
                ssql = "UpDate Authentication Set Adjt='Y' where InsertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and Details='" & SqlMessages & "' and  Node_ID='" & SqlNodeID & "' and AgentName='" & SqlUserName & "' and Oper_Code=" & Val(frmSKSUNMAIN.lblusercode.Text) & " and isnull(AcceptYN,'')='Y' and isnull(Adjt,'')<>'Y' and ModuleName='SALES' and RequestType='DISCOUNT AUTHENTICATION' and RequestValue=" & Format(Val(TotDisVal), "0.00") & " and isnull(BillNo,'')='" & SqlBillNo & "' and isnull(YearControl,'')='" & SqlYearControl & "' and isnull(Branch,0)=" & Val(Branch)
                If SKCREATE(ssql, BackCon) = False Then
                    ' If the row could not be marked used, the approver details are withdrawn and
                    ' AuthenticationTF is left as it was.
                    AuthenticationShName = ""
                    AuthenticationStaffCode = 0
                    MsgBox("UpDate Error. Kindly ReTry.")
                Else
                    ' AuthenticationTF is only ever set to True here. This method never sets it
                    ' back to False.
                    AuthenticationTF = True
                End If
            Else
                If MsgBox("Your Discount Not Authorised From Your Admin," & vbCrLf & "Kindly Call Your Admin. Are You ReTry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Rajan") = MsgBoxResult.Yes Then
                    ' Going back to Re_Chk repeats the rejection check and then polls again, so
                    ' the user can wait for the approver without re-entering anything.
                    GoTo Re_Chk
                End If

            End If
        End If
    End Sub

#End Region
    Private Sub MsfPU_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfPU.Click


    End Sub

    ''' <summary>
    ''' Enter moves through the search fields in order: from-date, to-date, product.
    ''' </summary>
    Private Sub DtpSRFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpSRFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpSRToDate.Focus()
    End Sub

    Private Sub DtpSRFrDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpSRFrDate.ValueChanged

    End Sub

    Private Sub DtpSRToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpSRToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CboSubProduct.Focus()
    End Sub

    Private Sub CboSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.Leave
        ' BackColorSk is called with 0 on Leave and with 1 on Enter, as a pair for the focused
        ' field.
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProduct.SelectedIndexChanged

    End Sub

    Private Sub TxtSRBillNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSRBillNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the search button. Escape is handed to the MsfSR grid's KeyDown handler with
    ''' the same event arguments. F1 runs the return search below.
    ''' </summary>
    Private Sub TxtSRBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSRBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then cmdSR.Focus()
        If e.KeyCode = Keys.Escape Then Call MsfSR_KeyDown(MsfSR, e)
        If e.KeyCode = Keys.F1 Then
            Dim SerName As String
            Dim DataName As String
            Dim SConn As New SqlClient.SqlConnection
            Dim SAda As SqlClient.SqlDataAdapter
            Dim SDs As DataSet
            Dim GrSql As String
            ' A blank server or database name cancels the search before the grid or date pickers
            ' are touched.
            SerName = InputBox("Enter The ServerName")
            DataName = InputBox("Enter The DataBaseName")
            If Trim(SerName) = "" Or Trim(DataName) = "" Then Exit Sub
            With MsfSRDetails
                .Visible = True
                .Width = 1215
                .Height = 225
            End With
            ' The connection itself uses TranStr. The typed server and database only pick the
            ' Sales table through a three-part name in the FROM clause.
            SConn.ConnectionString = TranStr

            GrSql = ""
            DtpSRFrDate.Enabled = True
            DtpSRToDate.Enabled = True

            ' Only issue rows ('I') of bill types SA or OD that are not deleted or adjusted are
            ' listed. Closing brackets are doubled for the bracketed names. The DB column copies
            ' the source name into each row, with quotes doubled for the string literal.
            GrSql = "Select '' Sele,convert(varchar,RDate,103) Dates,(Select Top 1 CusName from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CusName,(Select Top 1 Cell from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.TCusCode) CellNo,RecIssNo BillNo,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) ProductName,Pieces Qty,Weight,NetWeight,Rate,Amount,Tax,Total,BillNo BillNos,RDate,RefNo,YearControl,Branch,CashCounterCode,Rno,'[" & Replace(SerName, "'", "''") & "]." & Replace(DataName, "'", "''") & "' DB,D.TagID,D.SalesMan,D.ProCode From " & "[" & Replace(SerName, "]", "]]") & "]" & "." & "[" & Replace(DataName, "]", "]]") & "]" & ".Dbo.Sales D where isnull(de,'')<>'Y' and RecIss='I' and BillType in('SA','OD') and isnull(Adjt,'')<>'Y' "
            ' BETWEEN includes both ends, so a one-day range returns that day's bills.
            GrSql = GrSql & " and RDate Between '" & Format(DtpSRFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpSRToDate.Value, "dd/MMM/yyyy") & "' "
            If Trim(CboSubProduct.Text) <> "" Then
                ' The product filter is bound through the @SubProName parameter. That parameter is
                ' added only when this clause is added.
                GrSql = GrSql & " and D.SubCode=(select top 1 SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubProName=@SubProName) "
            End If
            ' A bill number of zero or non-numeric text adds no bill filter.
            If Val(TxtSRBillNo.Text) > 0 Then GrSql = GrSql & " and D.RecIssNo=" & Val(TxtSRBillNo.Text) & " "
            If Trim(TxtCusID.Text) <> "" Then
                ' The customer ID is matched against customer Oper_SHName, and every matching
                ' customer code is accepted.
                GrSql = GrSql & " and D.TCusCode in(select CusCode from " & MAINDB & ".Dbo.customer with (nolock) where isnull(Oper_SHName,'')=@CusID) "
            End If

            ' Newest bills come first, and bills on the same date are ordered by descending
            ' RecIssNo.
            GrSql = GrSql & " order by " & "RDate" & " Desc,RecIssNo Desc"

            SAda = New SqlClient.SqlDataAdapter(GrSql, SConn)
            If Trim(CboSubProduct.Text) <> "" Then SAda.SelectCommand.Parameters.AddWithValue("@SubProName", Trim(CboSubProduct.Text))
            If Trim(TxtCusID.Text) <> "" Then SAda.SelectCommand.Parameters.AddWithValue("@CusID", Trim(TxtCusID.Text))
            SDs = New DataSet
            ' The table name includes Node_ID, so fills from different nodes use distinct table
            ' names.
            SAda.Fill(SDs, "SKSREst" & Node_ID)
            With MsfSRDetails
                ' The grid is set to Nothing before rebinding, so columns from an earlier search
                ' are dropped before the new table is bound.
                .DataSource = Nothing
                .DataSource = SDs.Tables("SKSREst" & Node_ID)
                .Cols(0).Width = 40
                .Cols(1).Width = 80
                .Cols(2).Width = 250
                .Cols(3).Width = 100
                .Cols(4).Width = 75
                .Cols(5).Width = 200
                .Cols(6).Width = 50
                .Cols(7).Width = 60
                .Cols(8).Width = 60
                .Cols(9).Width = 60
                .Cols(10).Width = 75
                .Cols(11).Width = 60
                .Cols(12).Width = 75
                .Refresh()
                .Focus()
                Dim IntI As Integer
                ' Only the first 13 grid columns keep the widths set above. Every column after
                ' them stays in the grid but is hidden.
                For IntI = 13 To MsfSRDetails.Cols.Count - 1
                    MsfSRDetails.Cols(IntI).Visible = False
                Next
                .Refresh()
                .Focus()
            End With
        End If
    End Sub

    Private Sub TxtSRBillNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSRBillNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNames_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNames.KeyDown
        ' Escape from the names box returns focus to the cash field.
        If e.KeyCode = Keys.Escape Then TxtCash.Focus()
    End Sub


    Private Sub TxtNames_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNames.TextChanged

    End Sub

    Private Sub CusFlx1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CusFlx1.Click

    End Sub

End Class
