''' <summary>
''' Deletes Estimate and EstimateStone rows dated on or before a chosen date, after the user
''' confirms. It allows this only when DateSession for project 4 holds a later CurDate. On load, the
''' picker is preset from DateSession, falling back to MainForm's financial-year start. The form
''' lives as an MDI child of MainForm: activation minimizes other non-main forms, and closing calls
''' MainForm.ViewSet. Both deletes go through SKCREATE on TranCon, and a failed first delete returns
''' before the second runs.
''' </summary>
Public Class FrmEstimateDelete
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim Saved As Boolean
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim RsData As SqlClient.SqlDataReader
        Dim DbNameCode As String = ""
        If MsgBox("Are You Confirm Delete Estimate as on " & Format(DtpDate.Value, "dd/MMM/yyyy"), MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.No Then
            Exit Sub
        End If
        ' A later session date must exist, so the latest session day itself can never be purged;
        ' with a latest CurDate of 10/Mar and a picked date of 10/Mar, no row matches and the
        ' delete is refused.
        RsData = SKDATA("Select * from DateSession where ProjectCode=4 and CurDate>'" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'", TranCon)
        If RsData.Read Then
            RsData.Close()
            ' For these company codes, the estimate tables may sit on another server named by the
            ' ESTIMATESERVER parameter.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
                    DbNameCode = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
                    ' When ESTIMATECODE is blank, DbNameCode stays empty, so the deletes name the
                    ' tables unqualified on TranCon's current database.
                    If Trim(DbNameCode) <> "" Then
                        DbNameCode = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & DbNameCode
                        ' Mid from Len-3 keeps the last four characters of TRANDB, so a TRANDB of
                        ' "ABCD2324" adds "2324" to the ESTIMATECODE name.
                        DbNameCode = DbNameCode & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
                    End If
                Else
                    DbNameCode = TRANDB & ".Dbo."
                End If
            Else
                DbNameCode = TRANDB & ".Dbo."
            End If
            ' The <= comparison includes the picked date itself in the purge.
            If SKCREATE("Delete from " & DbNameCode & "Estimate where EstDate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'", TranCon) = False Then
                MsgBox("Error, Kindly ReTry")
                Exit Sub
            End If
            ' This delete runs only after the Estimate delete has reported success.
            If SKCREATE("Delete from " & DbNameCode & "EstimateStone where EstDate<='" & Format(DtpDate.Value, "dd/MMM/yyyy") & "'", TranCon) = False Then
                MsgBox("Error, Kindly ReTry")
                Exit Sub
            End If
            MsgBox("Finished")
        Else
            RsData.Close()
            MsgBox("Current Date Estimate Not Allow for Delete")
        End If
    End Sub

    Private Sub FrmEstimateDelete_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 220
        Me.Height = 145
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        For Each FRM As Form In Application.OpenForms
            ' Only forms tagged "mainform" and this form itself keep their window state.
            If Trim(FRM.Tag) <> "mainform" And Trim(FRM.Name) <> Me.Name Then
                FRM.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub FrmEstimateDelete_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.ViewSet()
    End Sub

    Private Sub FrmEstimateDelete_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 220
        Me.Height = 145
        DtpDate.Visible = True
        DateFill()
    End Sub
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub DateFill()
        Dim Rs As SqlClient.SqlDataReader
        Rs = SKDATA("Select max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read Then
            ' Max returns NULL when there are no rows, and appending "" turns that DBNull into an
            ' empty string.
            If Trim(Rs!Dates & "") <> "" Then
                DtpDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy")
                ' One day before the latest CurDate is the newest date that the check in
                ' cmdSave_Click accepts.
                DtpDate.Value = DateAdd(DateInterval.Day, -1, DtpDate.Value)
                DtpDate.Value = Format(DtpDate.Value, "dd/MMM/yyyy")
            Else
                DtpDate.Value = Format(MainForm.DtpFinancialYearFrDate.Value, "dd/MMM/yyyy")
            End If
        Else
            DtpDate.Value = Format(MainForm.DtpFinancialYearFrDate.Value, "dd/MMM/yyyy")
        End If
        Rs.Close()
    End Sub
End Class
