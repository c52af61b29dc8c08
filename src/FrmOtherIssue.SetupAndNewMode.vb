' Starts a fresh entry inside the MDI parent when the New option is clicked. It first loads the
' latest session date from DateSession, and if none is found it closes the form. It then resets
' the form and passes control to the cash counter step. Each activation resizes the form to a
' fixed size and calls VisibleSep.
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Dim TaxArray(5) As String
    Dim StrCompanyPrefix As String = ""
    Dim PTaxPer As Double = 0
    Dim PrnSalDisc As Double = 0
    Dim PrnPurDisc As Double = 0
    Dim Messages As String = ""
    Dim StrEstimate As String = ""
    Dim StrEstServer As String = ""
    Dim StrEstTranDB As String = ""
    Dim BillRem As String = ""
    Dim PrintHead As String = ""
    Dim SRRef As String = ""
    Dim SalesManCodeGrid As String = ""
    Dim SubProductWiseWastage As Boolean = False
    Dim RollNo As Integer = 0
    Dim PRollNo As Integer = 0

    Private Sub FrmOtherIssue_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal

        VisibleSep()
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Dim r As Integer = 0

    Private Sub RadioNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        MsfView.Visible = False

        ' Max always returns one row, so an empty or undated session reaches the blank check below
        ' rather than the Else branch.
        Dim RsDate As SqlClient.SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If RsDate.Read Then
            If Trim(RsDate("Dates") & "") <> "" Then
                ' Formatting to dd/MMM/yyyy and back drops any time part, so the bill date holds
                ' only the day.
                DtpBillDate.Value = CDate(Format((RsDate("Dates")), "dd/MMM/yyyy"))
                StrDate = Format((RsDate("Dates")), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                RsDate.Close()
                Me.Close()
                Exit Sub
            End If
        Else
            MsgBox("Date Session Failed")
            RsDate.Close()
            Me.Close()
            Exit Sub
        End If
        RsDate.Close()
        Cls()
        FrameView.Visible = False
        If Trim(CboCashCounter.Text) = "" Then
            ' With exactly one counter there is nothing to choose, so it is filled in and its
            ' KeyDown handler runs as if the user had confirmed it; with several, the user must
            ' pick.
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
                Call CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                CboCashCounter.Focus()
            End If
        Else
            Call CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
    End Sub

End Class
