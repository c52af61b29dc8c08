' Double-clicking a row in the Msf grid looks up every flag entry posted under that row's savings
' receipt in both SavTran and SavTranL, then shows each flag description with its amount in a
' message box.
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub Msf_DoubleClick(sender As Object, e As EventArgs) Handles Msf.DoubleClick
        With Msf
            If .Row < 0 Then Exit Sub
            ' Rows without a savings number or with a zero receipt number are ignored.
            If Trim(.Item(.Row, "SavNo") & "") = "" Or Val(.Item(.Row, "RecIssNo") & "") = 0 Then Exit Sub
            Dim SQLStr As String = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
            ' A zero or missing SAVINGSCODE parameter stops the lookup, because its value is
            ' excluded through CusCode not in.
            If Val(SQLStr) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
            savCode = Val(SQLStr)
            ' The row is matched on SavNo, RecIssNo, RecDate, YearControl and Branch, and rows
            ' marked de = 'Y' are skipped.
            SQLStr = "Select  (select top 1 FlagDetail from " & conset.MAINDB & ".Dbo.Flag where Flag=D.Flag) FlagDetails,Flag,Amount from SavTran D where SavNo='" & Replace(Trim(.Item(.Row, "SavNo") & ""), "'", "''") & "' And RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RecDate='" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & "' and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & Val(.Item(.Row, "Branch") & "") & " and CusCode not in(" & savCode & ")"
            ' Union all keeps duplicate entries found across both tables.
            SQLStr += " union all Select  (select top 1 FlagDetail from " & conset.MAINDB & ".Dbo.Flag where Flag=D.Flag) FlagDetails,Flag,Amount from SavTranL D where SavNo='" & Replace(Trim(.Item(.Row, "SavNo") & ""), "'", "''") & "' And RecIssNo=" & Val(.Item(.Row, "RecIssNo") & "") & " and RecDate='" & Format(.Item(.Row, "RecDate"), "dd/MMM/yyyy") & "' and YearControl='" & Replace(Trim(.Item(.Row, "YearControl") & ""), "'", "''") & "' and isnull(de,'')<>'Y' and Branch=" & Val(.Item(.Row, "Branch") & "") & " and CusCode not in(" & savCode & ")"
            Dim MyRs As SqlClient.SqlDataReader = conset.SKDATA(SQLStr, conset.TranCon)
            ' SQLStr is reused to build the message, one line per entry.
            SQLStr = ""
            Do While MyRs.Read
                If Trim(SQLStr) <> "" Then SQLStr += vbCrLf
                SQLStr += Trim(MyRs.Item("FlagDetails") & "") & " : " & Val(MyRs.Item("Amount") & "")
            Loop
            MyRs.Close()
            ' No message appears when nothing matched.
            If Trim(SQLStr) <> "" Then MsgBox(SQLStr)
        End With
    End Sub
End Class
