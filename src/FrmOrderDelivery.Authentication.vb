' Runs a discount-approval handshake for the current bill against the Authentication table. It
' first looks for a rejected request, and if there is none it files a request unless a pending or
' accepted one already exists. It then looks for an accepted request and marks that request used.
' Every query and update is built from the same set of key values. The outcome is reported through
' the form fields AuthenticationShName, AuthenticationStaffCode and AuthenticationTF.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports C1.Win.C1FlexGrid
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Callers read the result from form fields. Only a consumed approval sets AuthenticationTF to
    ''' True, and nothing here resets it to False.
    ''' </summary>
    Private Sub Authentication(AlertMsg As String, SendMessages As String, TotDisVal As Double, RequestTo As Double, StrBillNo As String, YearControl As String, Branch As Integer)
        ' These are cleared first, so a rejected, failed or declined pass leaves no approver name
        ' and leaves the staff code at zero.
        AuthenticationShName = ""
        AuthenticationStaffCode = 0
        ' Apostrophes are doubled so each value can sit inside a quoted SQL literal.
        SendMessages = Replace(SendMessages, "'", "''")
        StrBillNo = Replace(StrBillNo, "'", "''")
        YearControl = Replace(YearControl, "'", "''")
        Dim StrNodeId As String = Replace(Trim(Node_ID), "'", "''")
        Dim StrAgentName As String = Replace(Trim((frmSKSUNMAIN.LBLUSERNAME.Text)), "'", "''")
' A retry jumps back here, after the escaping, so quotes are not doubled a second time.
LOOPX:
        Dim dr As SqlDataReader
        ' Every statement matches the same key: the bill date as dd/MMM/yyyy, the details, node,
        ' agent, operator, module, request type, value to two decimals, bill, year and branch.
        ' Only rows whose Adjt is not 'Y' count.
        dr = SKDATA("select * From Authentication with (nolock) where InsertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and Details='" & Trim(SendMessages) & "' and  Node_ID='" & StrNodeId & "' and AgentName='" & StrAgentName & "' and Oper_Code=" & Val(frmSKSUNMAIN.lblusercode.Text) & " and isnull(AcceptYN,'')='R' and isnull(Adjt,'')<>'Y' and ModuleName='SALES' and RequestType='DISCOUNT AUTHENTICATION' and RequestValue=" & Format(Val(TotDisVal), "0.00") & " and isnull(BillNo,'')='" & Trim(StrBillNo) & "' and isnull(YearControl,'')='" & Trim(YearControl) & "' and isnull(Branch,0)=" & Val(Branch), BackCon)
        Dim Rejected As Boolean = dr.Read()
        dr.Close()
        If Rejected Then
            MsgBox("Your Authentication Rejected." + vbCrLf + "Kindly ReGenerate Authentication.", MsgBoxStyle.Critical, "M.Sample")
            Exit Sub
        Else
            ' A blank AcceptYN means the request is still pending. Matching it here stops a retry
            ' from inserting a duplicate request.
            dr = SKDATA("select * From Authentication with (nolock) where InsertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and Details='" & Trim(SendMessages) & "' and  Node_ID='" & StrNodeId & "' and AgentName='" & StrAgentName & "' and Oper_Code=" & Val(frmSKSUNMAIN.lblusercode.Text) & " and isnull(AcceptYN,'') in('Y','') and isnull(Adjt,'')<>'Y' and ModuleName='SALES' and RequestType='DISCOUNT AUTHENTICATION' and RequestValue=" & Format(Val(TotDisVal), "0.00") & " and isnull(BillNo,'')='" & Trim(StrBillNo) & "' and isnull(YearControl,'')='" & Trim(YearControl) & "' and isnull(Branch,0)=" & Val(Branch), BackCon)
            Dim Requested As Boolean = dr.Read()
            dr.Close()
            If Requested Then
            Else
                ' The time parts are not zero-padded, so 09:05:03 is stored as 9:5:3.
                If Not SKCREATE("Insert into Authentication (InsertDate,InsertTime,Node_ID,AgentName,Oper_Code,Details,RequestTo,ModuleName,RequestType,RequestValue,BillNo,YearControl,Branch) values('" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "','" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','" & StrNodeId & "','" & StrAgentName & "'," & Val(frmSKSUNMAIN.lblusercode.Text) & ",'" & Trim(SendMessages) & "'," & RequestTo & ",'" & "SALES" & "','" & "DISCOUNT AUTHENTICATION" & "'," & Format(Val(TotDisVal), "0.00") & ",'" & Trim(StrBillNo) & "','" & Trim(YearControl) & "'," & Val(Branch) & ")", BackCon) Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Sample")
                    Exit Sub
                End If
            End If
            ' The subqueries pull the accepting operator's short and full names from the Operator
            ' table in MAINDB.
            dr = SKDATA("select (Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=D.AcceptOper_Code) Oper_ShName,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=D.AcceptOper_Code) OperName,* From Authentication D with (nolock) where InsertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and Details='" & Trim(SendMessages) & "' and  Node_ID='" & StrNodeId & "' and AgentName='" & StrAgentName & "' and Oper_Code=" & Val(frmSKSUNMAIN.lblusercode.Text) & " and isnull(AcceptYN,'')='Y' and isnull(Adjt,'')<>'Y' and ModuleName='SALES' and RequestType='DISCOUNT AUTHENTICATION' and RequestValue=" & Format(Val(TotDisVal), "0.00") & " and isnull(BillNo,'')='" & Trim(StrBillNo) & "' and isnull(YearControl,'')='" & Trim(YearControl) & "' and isnull(Branch,0)=" & Val(Branch), BackCon)
            If dr.Read() Then
                ' An OperName of ABC with a RejectReason of XYZ gives ABC-XYZ. A blank reason
                ' gives just ABC.
                AuthenticationShName = Trim(dr("OperName") & "") & IIf(Trim(dr("RejectReason") & "") = "", "", "-" & Trim(dr("RejectReason") & ""))
                AuthenticationStaffCode = Val(Trim(dr("AcceptOper_Code") & ""))
                ' The reader is closed before the update runs on the same BackCon connection.
                dr.Close()
                ' Setting Adjt to 'Y' consumes the approval, so later lookups with the same key no
                ' longer match it.
                If Not SKCREATE("UpDate Authentication Set Adjt='Y' where InsertDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' and Details='" & Trim(SendMessages) & "' and  Node_ID='" & StrNodeId & "' and AgentName='" & StrAgentName & "' and Oper_Code=" & Val(frmSKSUNMAIN.lblusercode.Text) & " and isnull(AcceptYN,'')='Y' and isnull(Adjt,'')<>'Y' and ModuleName='SALES' and RequestType='DISCOUNT AUTHENTICATION' and RequestValue=" & Format(Val(TotDisVal), "0.00") & " and isnull(BillNo,'')='" & Trim(StrBillNo) & "' and isnull(YearControl,'')='" & Trim(YearControl) & "' and isnull(Branch,0)=" & Val(Branch), BackCon) Then
                    MsgBox("UpDate Error. Kindly ReTry.")
                    Exit Sub
                Else
                    AuthenticationTF = True
                End If
            Else
                dr.Close()
                ' Yes repeats all the checks from LOOPX without filing another request. No leaves
                ' AuthenticationTF unchanged.
                If MsgBox("Your Discount Not Authorised From Your Admin," + vbCrLf + "Kindly Call Your Admin. Are You ReTry", MsgBoxStyle.Question + vbYesNo, "M.Sample") = vbYes Then
                    GoTo LOOPX
                Else
                End If
            End If
        End If
    End Sub
End Class
